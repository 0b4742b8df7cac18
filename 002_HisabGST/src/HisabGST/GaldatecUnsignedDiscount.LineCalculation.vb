' Recalculates one sales line on a GST invoice form and writes discount rates back to discount
' charts. Each validated entry field calls koto. koto derives the quantities, discounts, cess,
' taxable value, tax, net, gross, rates and profit from the current control values and from
' options in ModuleMain1.oOPTION1, then folds the line into running invoice totals. The two chart
' routines upsert the trade or item discount percentage for the current customer, depending on the
' chart mode and the user's role. Both rely on obs1.Current holding the selected item row.
Imports DevExpress
Imports HisabGstES.JsonData
Imports HisabSAP
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraPrinting
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.oLIB
Imports System.Math
Imports HisabSys.DataMaster.oSQL

Imports System.Globalization

Namespace HisabGST
Partial Public Class GaldatecUnsignedDiscount
    Inherits HisabSys.oFormBase


    ''' <summary>
    ''' Pressing N in the item discount field reads the typed figure as an amount and turns it into
    ''' a percentage of the bill. For example, 50 typed with rate 100 and quantity 10 gives 50 × 100
    ''' / (100 × 10) = 5. The conversion runs only when all three values are positive. After it, the
    ''' caret moves to the end and focus passes to the trade discount field.
    ''' </summary>
    Private Sub txtIDiscPer_KeyDown(sender As Object, e As KeyEventArgs) Handles txtIDiscPer.KeyDown
        Try
            If e.KeyCode = Keys.N Then
                If txtIDiscPer.Value > 0 And txtBillRate.Value > 0 And txtQty.Value > 0 Then
                    txtIDiscPer.Text = (txtIDiscPer.Value * 100) / (txtBillRate.Value * txtQty.Value)
                    txtIDiscPer.Select(Len(txtIDiscPer.Text), 0)
                    txtTDiscPer.Focus()
                End If
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Every input that affects the line shares this handler, so leaving any of them rebuilds all
    ''' derived fields in one pass.
    ''' </summary>
    Private Sub txtQty_Validated(sender As Object, e As EventArgs) _
        Handles txtQty.Validated, txtFree.Validated, txtMrpAll.Validated, txtBillRate.Validated, txtTDiscPer.Validated, txtIDiscPer.Validated, txtTdiscAmt.Validated, TxtExtraDiscount.Validated, txtTotQty.Validated, txtNccdPercent.Validated, txtTaxSuff.Validated, cboTaxPercent.Validated, txtCessPercent.Validated, txtAddlCessRt.Validated
        Call koto()
    End Sub

    ''' <summary>
    ''' Derived fields feed later steps through their Value, so the order of assignments matters.
    ''' For example, TxtTaxableAmt must be set before tax and cess are computed.
    ''' </summary>
    Private Sub koto()
        ' Nothing is computed until both binding sources have rows, because later steps read
        ' obs1.Current for the conversion ratio and the item hID.
        If obs.Count > 0 And obs1.Count > 0 Then
            Try
                ' Total quantity includes free units. Free units count toward taxable value only
                ' when TaxonFreeSales is on, but they always divide the net and trade rates.
                txtTotQty.Text = txtQty.Value + txtFree.Value
                txtBillAmount.Text = (txtQty.Value * txtBillRate.Value)

                If txtIDiscPer.Value <> 0 Then
                    txtIDiscPer.Text = txtIDiscPer.Value
                    ' The item discount is a percentage of the bill amount. For example, 5 on a
                    ' bill of 1000 gives 50. Both branches compute the same amount; the first also
                    ' rewrites the percentage text from its Value.
                    txtIDiscAmt.Text = ((txtIDiscPer.Value * txtBillAmount.Value) * 0.01)
                Else
                    txtIDiscAmt.Text = ((txtIDiscPer.Value * txtBillAmount.Value) * 0.01)
                End If


                ' With TradeDisAfterIdisSales on, the trade discount base is the bill amount plus
                ' the item discount amount, so it stacks on the item discount. Otherwise it uses
                ' the bare bill amount.
                If ModuleMain1.oOPTION1.TradeDisAfterIdisSales = True Then
                    If txtTDiscPer.Value > 0 Then
                        txtTDiscPer.Text = txtTDiscPer.Value
                        txtTdiscAmt.Text = ((txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01)
                    Else
                        txtTdiscAmt.Text = ((txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01)
                    End If
                Else
                    If txtTDiscPer.Value > 0 Then
                        txtTDiscPer.Text = txtTDiscPer.Value
                        txtTdiscAmt.Text = ((txtTDiscPer.Value * txtBillAmount.Value) * 0.01)
                    Else
                        txtTdiscAmt.Text = ((txtTDiscPer.Value * txtBillAmount.Value) * 0.01)
                    End If
                End If

                ' Discount amounts are added into the totals further down. The extra discount is
                ' therefore forced negative: 10 becomes -10, while a value that is already
                ' negative is left as it is.
                If TxtExtraDiscount.Value > 0 Then
                    TxtExtraDiscount.Text = (-1) * TxtExtraDiscount.Value
                ElseIf TxtExtraDiscount.Value = 0 Then
                    TxtExtraDiscount.Text = 0
                End If

                txtTotDiscAmt.Text = (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value)

                ' NCCD is a percentage of the bill amount. For example, 1 on 1000 gives 10. A
                ' negative percentage leaves the previous amount in place.
                If txtNccdPercent.Value > 0 Then
                    txtNccdAmt.Text = ((txtNccdPercent.Value * txtBillAmount.Value) * 0.01)
                ElseIf txtNccdPercent.Value = 0 Then
                    txtNccdAmt.Text = 0
                End If

                    ' SaleTaxType 0 builds the taxable value from the bill rate. Type 1 builds it
                    ' from the MRP per unit. Any other type leaves the taxable value and tax
                    ' untouched. TaxAfterDiscSales decides whether the summed discounts are
                    ' included, and TaxonFreeSales decides whether free units count.
                    If ModuleMain1.oOPTION1.SaleTaxType = 0 Then
                    If ModuleMain1.oOPTION1.TaxAfterDiscSales = True Then
                        If ModuleMain1.oOPTION1.TaxonFreeSales = True Then
                            TxtTaxableAmt.Text = ((txtTotQty.Value * txtBillRate.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value)
                        Else
                            TxtTaxableAmt.Text = ((txtQty.Value * txtBillRate.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value)
                        End If
                    Else
                        If ModuleMain1.oOPTION1.TaxonFreeSales = True Then
                            TxtTaxableAmt.Text = ((txtTotQty.Value * txtBillRate.Value) + txtNccdAmt.Value + txtTaxSuff.Value)
                        Else
                            TxtTaxableAmt.Text = ((txtQty.Value * txtBillRate.Value) + txtNccdAmt.Value + txtTaxSuff.Value)
                        End If
                    End If
                    ' For example, a taxable value of 1000 at 18 percent gives a tax of 180.
                    txtTaxAmt.Text = ((TxtTaxableAmt.Value * TxtTaxPercent.Value) * 0.01)
                ElseIf ModuleMain1.oOPTION1.SaleTaxType = 1 Then
                    If ModuleMain1.oOPTION1.TaxAfterDiscSales = True Then
                        ' The MRP is divided by the item's ConversionRatio to get a per-unit
                        ' price. For example, MRP 120 with ratio 12 and quantity 5 gives 10 × 5 =
                        ' 50. When the MRP is zero, the taxable value keeps its earlier text, but
                        ' tax is still recalculated from it.
                        If txtMrpAll.Value > 0 Then
                            If ModuleMain1.oOPTION1.TaxonFreeSales = True Then
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtTotQty.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                            Else
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtQty.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                            End If

                        End If
                    Else
                        If txtMrpAll.Value > 0 Then
                            If ModuleMain1.oOPTION1.TaxonFreeSales = True Then
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtTotQty.Value)
                            Else
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtQty.Value)
                            End If
                        End If
                    End If
                    txtTaxAmt.Text = ((TxtTaxableAmt.Value * TxtTaxPercent.Value) * 0.01)
                End If

                ' Cess is a percentage of the taxable value, not of the bill. For example, 2 on a
                ' taxable value of 1000 gives 20.
                If txtCessPercent.Value > 0 Then
                    txtCessAmt.Text = ((txtCessPercent.Value * TxtTaxableAmt.Value) * 0.01)
                ElseIf txtCessPercent.Value = 0 Then
                    txtCessAmt.Text = 0
                End If

                'Addl case for Addl Cess Rate
                If txtAddlCessRt.Value > 0 Then
                    Dim aCOde As Object
                    ' The item's AddlCessOn decides the basis. For "Per Main Unit" or "Per Alt Unit"
                    ' the rate is charged per quantity unit. Otherwise it is a percentage of the
                    ' bill amount. An empty value leaves the previous amount unchanged.
                    aCOde = oSQL.Run.GetValue("SELECT AddlCessOn FROM items WHERE hID= " + obs1.Current("hID").ToString, eConnString.BussinessOrData)

                    ' Per-unit additional cess multiplies the rate by billed quantity only, so
                    ' free units are excluded. For example, rate 3 and quantity 10 give 30. Any
                    ' other non-empty basis applies the rate as a percentage of the bill amount.
                    If Not aCOde.ToString.Trim = "" Then
                        If aCOde.ToString.Trim = "Per Main Unit" Or aCOde = "Per Alt Unit" Then
                            txtAddlCessAmt.Text = (txtAddlCessRt.Value * txtQty.Value)
                        Else
                            txtAddlCessAmt.Text = ((txtAddlCessRt.Value * txtBillAmount.Value) * 0.01)
                        End If
                    End If
                Else
                    ' A zero or negative additional cess rate clears the amount without querying
                    ' the item.
                    txtAddlCessAmt.Text = 0
                End If

                ' The net amount sums the bill, tax, all discounts, both cesses, NCCD and
                ' txtTaxSuff. Discounts lower it only when their amounts are negative.
                txtNetAmt.Text = (txtBillAmount.Value + txtTaxAmt.Value + txtTotDiscAmt.Value + txtCessAmt.Value + txtAddlCessAmt.Value + txtNccdAmt.Value + txtTaxSuff.Value)
                If txtNetAmt.Value > 0 And txtTotQty.Value > 0 Then
                    ' The net rate spreads the net over total quantity including free units. For
                    ' example, a net of 1100 over 10 billed plus 1 free gives 100.
                    txtNetRate.Text = (txtNetAmt.Value / txtTotQty.Value)
                Else
                    txtNetRate.Text = 0
                End If

                If ModuleMain1.oOPTION1.SaleTaxType = 0 Then
                    ' Under type 0 the gross amount strips tax and both cesses back out of the
                    ' net. Under type 1 the net is taken as the gross amount.
                    txtGrossAmt.Text = (txtNetAmt.Value - txtTaxAmt.Value - txtCessAmt.Value - txtAddlCessAmt.Value)
                ElseIf ModuleMain1.oOPTION1.SaleTaxType = 1 Then
                    txtGrossAmt.Text = txtNetAmt.Value
                End If

                ' When no branch matches, for example zero quantity, the net trade rate is reset to
                ' zero.
                If ModuleMain1.oOPTION1.SaleTaxType = 0 And txtGrossAmt.Value > 0 And txtTotQty.Value > 0 Then
                    txtNetTradeRate.Text = (txtGrossAmt.Value / txtTotQty.Value)
                ElseIf ModuleMain1.oOPTION1.SaleTaxType = 1 And txtNetAmt.Value > 0 And txtTotQty.Value > 0 Then
                    txtNetTradeRate.Text = (txtNetAmt.Value / txtTotQty.Value)
                Else
                    txtNetTradeRate.Text = 0
                End If

                ' Gross profit is the margin of the net trade rate over TxtPrate, times total
                ' quantity. For example, (100 − 80) × 11 gives 220.
                txtGrossProfit.Text = ((txtNetTradeRate.Value - TxtPrate.Value) * txtTotQty.Value)
                ' Running totals add this line's new value and subtract the value it had before
                ' editing, so re-editing a line does not count it twice. For example, a total of
                ' 500 with an old line of 200 and a new line of 220 gives 520.
                txtTotProfit.Text = (lnTotProfit + txtGrossProfit.Value) - lnGrossProfitBeforeEdit

                txtTotNet.Text = (lnTotNetAmount + txtNetAmt.Value) - lnTotNetAmountBeforeEdit

            Catch ex As Exception
                     HisabError.clsCommon.ShowError(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' F4 opens the item master modally. The form is dimmed to 0.1 opacity while the dialog is open
    ''' and restored to full opacity when it closes.
    ''' </summary>
    Private Sub txtProductName_KeyDown(sender As Object, e As KeyEventArgs) Handles txtProductName.KeyDown
        Try
            If e.KeyCode = Keys.F4 Then

                Me.Opacity = 0.1
                Dim k As Integer
                k = (ModuleMain1.oOPTION1.ItemScreen)

                Dim frm = New frmItems1

                frm.ShowDialog()
                frm.Dispose()
                frm = Nothing
                Me.Opacity = 1.0
                Me.Focus()
            End If
        Catch ex As Exception
             HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The item form opens on the current row's item when there is one; otherwise it opens without
    ''' a preset item.
    ''' </summary>
    Private Sub btnItem_Click1(sender As Object, e As EventArgs) Handles btnItem.Click
        Dim k As Integer = 0
        If obs.Count > 0 Then
            k = obs.Current("itemID")
        Else
            k = 0
        End If

        Try
            Dim frm = New frmItems1
            If k > 0 Then
                frm.myItemid = k
            End If
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
            Me.Focus()
            Me.Refresh()
        Catch ex As Exception
             HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the trade discount percentage back to a discount chart, which one chosen by
    ''' myTradeDisc. Mode 2 keys the chart by customer and item, mode 3 by customer and the item's
    ''' manufacturer, and mode 4 by customer alone. Mode 1 and other values write nothing. Users
    ''' without EditDiscountChart never reach any write.
    ''' </summary>
    Private Sub InsertUpdateTradeDiscChart()


        If LocalUsrRole.EditDiscountChart = False Then Exit Sub


        Try
            Select Case myTradeDisc
                Case 1

                Case 2
                    Dim cS As Object
                    ' A row count decides between update and insert, so each key gets one row. A
                    ' Nothing result from the count skips both.
                    cS = oSQL.Run.GetValue("SELECT count(customerid) FROM item_discount WHERE customerid= " + _myCustomerID.ToString + " AND itemID = " + obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    If Not cS Is Nothing Then
                        If cS > 0 Then
                            Dim sqlUpd As sUpdateSQL
                            With sqlUpd
                                .TABLEc = "item_discount"
                                ' The update takes the percentage from the control's text through
                                ' oLIB.GetExpr.
                                .SETc = oLIB.GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)
                                .WHEREc = "customerid= " + _myCustomerID.ToString + " AND ItemID = " + obs1.Current("hID").ToString
                                Try
                                    oSQL.Run.UpdateCommand(.GetSql)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                    MessageBox.Show("Stack Trace: " & Chr(13) & Chr(10) & ex.StackTrace)
                                Finally
                                End Try
                            End With
                        Else
                            Dim sTable As String = "item_discount"
                            Dim sField As String = "customerid,itemID,TradeDiscPercent"
                            ' The insert formats the value with the invariant culture, so the
                            ' decimal separator is a dot whatever the user's locale.
                            Dim sData As String = _myCustomerID.ToString + "," + obs1.Current("hID").ToString + "," + txtTDiscPer.Value.ToString(CultureInfo.InvariantCulture)
                            Try
                                oSQL.Run.InsertCommand(sTable, sField, sData, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & Chr(13) & Chr(10) & ex.StackTrace)
                            Finally
                            End Try
                        End If
                    End If
                Case 3
                    Dim ss As Integer = 0
                    ' The manufacturer ID is looked up from the item so the discount is stored per
                    ' customer and manufacturer rather than per item.
                    ss = oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " + obs1.Current("hID").ToString, eConnString.BussinessOrData)

                    Dim cS As Object
                    cS = oSQL.Run.GetValue("SELECT count(customerid) FROM mfg_discount WHERE customerid= " + _myCustomerID.ToString + " AND mfgID = " + ss.ToString, eConnString.BussinessOrData)
                    If Not cS Is Nothing Then
                        If cS > 0 Then
                            Dim sqlUpd As sUpdateSQL
                            With sqlUpd
                                .TABLEc = "mfg_discount"
                                .SETc = oLIB.GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)
                                .WHEREc = "customerid= " + _myCustomerID.ToString + " AND mfgID = " + ss.ToString
                                Try
                                    oSQL.Run.UpdateCommand(.GetSql)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                    MessageBox.Show("Stack Trace: " & Chr(13) & Chr(10) & ex.StackTrace)
                                Finally
                                End Try
                            End With
                        Else
                            Dim sTable As String = "mfg_discount"
                            Dim sField As String = "customerid,mfgID,TradeDiscPercent"
                            Dim sData As String = _myCustomerID.ToString + "," + ss.ToString + "," + txtTDiscPer.Value.ToString(CultureInfo.InvariantCulture)
                            Try
                                oSQL.Run.InsertCommand(sTable, sField, sData, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & Chr(13) & Chr(10) & ex.StackTrace)
                            Finally
                            End Try
                        End If
                    End If
                Case 4
                    Dim cS As Object
                    ' This chart is per customer only, so the same percentage applies to every
                    ' item that customer buys.
                    cS = oSQL.Run.GetValue("SELECT count(customerid) FROM trade_discount WHERE customerid= " + _myCustomerID.ToString, eConnString.BussinessOrData)
                    If cS > 0 Then
                        Dim sqlUpd As sUpdateSQL
                        With sqlUpd
                            .TABLEc = "trade_discount"
                            .SETc = oLIB.GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)
                            .WHEREc = "customerid= " + _myCustomerID.ToString
                            Try
                                oSQL.Run.UpdateCommand(.GetSql)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & Chr(13) & Chr(10) & ex.StackTrace)
                            Finally
                            End Try
                        End With
                    Else
                        Dim sTable As String = "trade_discount"
                        Dim sField As String = "customerid,TradeDiscPercent"
                        Dim sData As String = _myCustomerID.ToString + "," + txtTDiscPer.Value.ToString(CultureInfo.InvariantCulture)
                        Try
                            oSQL.Run.InsertCommand(sTable, sField, sData, eConnString.BussinessOrData)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            MessageBox.Show("Stack Trace: " & Chr(13) & Chr(10) & ex.StackTrace)
                        Finally
                        End Try
                    End If


            End Select

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors the trade discount routine for the item discount percentage, but only mode 2, keyed
    ''' by customer and item, writes anything. Other values of myItemDisc do nothing.
    ''' </summary>
    Private Sub InsertUpdateItemDiscChart()
        If LocalUsrRole.EditDiscountChart = False Then Exit Sub


        Try
            Select Case myItemDisc
                Case 1

                Case 2
                    Dim cS As Object
                    ' Errors from the update or insert are shown in message boxes and swallowed
                    ' there, so this outer handler sees only failures from the count query or the
                    ' row lookup.
                    cS = oSQL.Run.GetValue("SELECT count(customerid) FROM item_discount WHERE customerid= " + _myCustomerID.ToString + " AND itemID = " + obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    If Not cS Is Nothing Then
                        If cS > 0 Then
                            Dim sqlUpd As sUpdateSQL
                            With sqlUpd
                                .TABLEc = "item_discount"
                                .SETc = oLIB.GetExpr("idiscPercent", txtIDiscPer.Text.ToString, eDataType.Numeric)
                                .WHEREc = "customerid= " + _myCustomerID.ToString + " AND itemID = " + obs1.Current("hID").ToString
                                Try
                                    oSQL.Run.UpdateCommand(.GetSql)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                    MessageBox.Show("Stack Trace: " & Chr(13) & Chr(10) & ex.StackTrace)
                                Finally
                                End Try
                            End With
                        Else
                            Dim sTable As String = "item_discount"
                            Dim sField As String = "customerid,itemID,idiscPercent"
                            Dim sData As String = _myCustomerID.ToString + "," + obs1.Current("hID").ToString + "," + txtIDiscPer.Value.ToString(CultureInfo.InvariantCulture)
                            Try
                                oSQL.Run.InsertCommand(sTable, sField, sData, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & Chr(13) & Chr(10) & ex.StackTrace)
                            Finally
                            End Try
                        End If
                    End If
            End Select

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Flags a loss by showing the gross profit box in red when it is negative and yellow-green
    ''' otherwise. DisabledColors sets the colour shown while the control is disabled.
    ''' </summary>
    Private Sub txtGrossProfit_TextChanged(sender As Object, e As EventArgs) Handles txtGrossProfit.TextChanged
        Try
            If txtGrossProfit.Value < 0 Then
                txtGrossProfit.DisabledColors.BackColor = Color.Red
            Else
                txtGrossProfit.DisabledColors.BackColor = Color.YellowGreen
            End If
        Catch ex As Exception
             HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
