' Keeps a wholesale GST sales line's amounts up to date as the user edits it, and handles a few
' shortcut keys and the item dialog. The bill-rate and item-discount key handlers rewrite a field
' and then call koto, and one Validated handler shared by fourteen controls calls koto after each
' edit. koto reads the option flags in oOPTION1 and the current rows of obs and obs1. It writes
' bill amount, signed discounts, NCCD, taxable amount, tax, cess, net and gross amounts, rates and
' profit into text boxes, which its later steps read back. InsertUpdateTradeDiscChart saves the
' trade discount percent to one of three chart tables, chosen by myTradeDisc.
Imports HisabSys
Imports DevExpress.XtraEditors
Imports System.Math

Namespace HisabGST
Partial Public Class GaldatecGeneralWholeSaleGST
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Shortcut keys on the bill rate. N takes the tax out of the rate as rate*100/(100+tax+cess),
    ''' so 118 at 18% tax and no cess becomes 100. W loads rate2 from PriceList for the current obs1
    ''' item. TxtTaxPercent holds whatever koto last copied from cboTaxPercent.
    ''' </summary>
    Private Sub txtBillRate_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBillRate.KeyDown
        Try
            If e.KeyCode = Keys.N Then
                txtMyBatch.Focus()
                ' The discounts are cleared before koto runs again, so no earlier discount is
                ' applied to the new rate.
                txtIDiscPer.Text = 0
                txtTDiscPer.Text = 0
                TxtExtraDiscount.Text = 0
                txtBillRate.Text = ((txtBillRate.Value * 100) / (100 + TxtTaxPercent.Value + txtCessPercent.Value))
                Call koto()
            End If
            If e.KeyCode = Keys.W Then
                ' P R I C E L I S T     B I L L     R A T E     D I S P L A Y
                Dim v As Object = DataMaster.oSQL.Run.GetValue("SELECT rate2 FROM PriceList WHERE itemID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                ' With no price list row the handler returns, and every field keeps its value.
                If v Is Nothing Then Exit Sub
                ' A zero or negative price list rate is ignored, just as a missing one is.
                If v > 0 Then
                    txtMyBatch.Focus()
                    txtIDiscPer.Text = 0
                    txtTDiscPer.Text = 0
                    TxtExtraDiscount.Text = 0
                    txtBillRate.Text = v
                    Call koto()
                End If
            End If
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' N reads the typed number as a discount amount for the whole line and turns it into a percent
    ''' of rate*qty. With 50 typed, rate 100 and qty 10, it becomes 5000/1000 = 5. koto is not
    ''' called here; it runs from the shared Validated handler.
    ''' </summary>
    Private Sub txtIDiscPer_KeyDown(sender As Object, e As KeyEventArgs) Handles txtIDiscPer.KeyDown
        Try
            If e.KeyCode = Keys.N Then
                ' All three values must be positive, and the positive rate and qty also keep the
                ' division away from zero.
                If txtIDiscPer.Value > 0 And txtBillRate.Value > 0 And txtQty.Value > 0 Then
                    txtIDiscPer.Text = ((txtIDiscPer.Value * 100) / (txtBillRate.Value * txtQty.Value))
                    txtIDiscPer.Select(Len(txtIDiscPer.Text), 0)
                    txtTDiscPer.Focus()
                End If
            End If
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Any edit to an amount, percent or quantity field recomputes the whole line through koto.
    ''' </summary>
    Private Sub txtQty_Validated(sender As Object, e As EventArgs) Handles txtQty.Validated, txtBillRate.Validated, txtTotQty.Validated, txtTdiscAmt.Validated, txtIDiscPer.Validated, txtTDiscPer.Validated, TxtExtraDiscount.Validated, txtFree.Validated, txtMrpAll.Validated, txtTaxSuff.Validated, cboTaxPercent.Validated, txtNccdPercent.Validated, txtCessPercent.Validated, txtAddlCessRt.Validated
        Call koto()
    End Sub
    ''' <summary>
    ''' Recomputes every derived field of the line, and only when both obs and obs1 have rows. Each
    ''' step writes a text box that later steps read back through .Value, so the order of the steps
    ''' matters.
    ''' </summary>
    Private Sub koto()

        If obs.Count > 0 And obs1.Count > 0 Then
            Try
                ' Val takes the leading number of the combo text. All the tax steps below read
                ' TxtTaxPercent, not the combo.
                TxtTaxPercent.Text = Val(cboTaxPercent.Text)
                ' Total qty counts free goods; bill amount below uses only the paid qty.
                txtTotQty.Text = txtQty.Value + txtFree.Value
                txtBillAmount.Text = txtQty.Value * txtBillRate.Value

                ' Discounts are kept as negative numbers so they can simply be added. A positive
                ' entry is flipped, so 10% on 1000 becomes -10 and -100. On later runs the value
                ' is already negative and falls to Case Else, which gives the same amount.
                Select Case txtIDiscPer.Value
                    Case Is > 0
                        txtIDiscPer.Text = -1 * txtIDiscPer.Value
                        txtIDiscAmt.Text = Convert.ToDouble(txtIDiscPer.Value * txtBillAmount.Value) * 0.01
                    Case Else
                        txtIDiscAmt.Text = Convert.ToDouble(txtIDiscPer.Value * txtBillAmount.Value) * 0.01
                End Select

                ' With TradeDisAfterIdisSales the trade percent applies to the bill after the item
                ' discount. For a 1000 bill with -100 item discount, 5% gives -5*900*0.01 = -45;
                ' otherwise it gives -50.
                If oOPTION1.TradeDisAfterIdisSales = True Then
                    Select Case txtTDiscPer.Value
                        Case Is > 0
                            txtTDiscPer.Text = -1 * txtTDiscPer.Value
                            txtTdiscAmt.Text = Convert.ToDouble(txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01
                        Case Else
                            txtTdiscAmt.Text = Convert.ToDouble(txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01
                    End Select
                Else
                    Select Case txtTDiscPer.Value
                        Case Is > 0
                            txtTDiscPer.Text = -1 * txtTDiscPer.Value
                            txtTdiscAmt.Text = Convert.ToDouble(txtTDiscPer.Value * (txtBillAmount.Value)) * 0.01
                        Case Else
                            txtTdiscAmt.Text = Convert.ToDouble(txtTDiscPer.Value * (txtBillAmount.Value)) * 0.01
                    End Select
                End If

                ' Extra discount is an amount, not a percent, and is flipped to negative in the
                ' same way. A value that is already negative is left as it is.
                Select Case TxtExtraDiscount.Value
                    Case Is > 0
                        TxtExtraDiscount.Text = -1 * TxtExtraDiscount.Value
                    Case Is = 0
                        TxtExtraDiscount.Text = 0
                End Select

                ' Sum of three non-positive values, so the total discount is zero or negative.
                txtTotDiscAmt.Text = txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value

                ' NCCD is a percent of the bill amount before discounts. A negative percent leaves
                ' the previous NCCD amount in place.
                Select Case txtNccdPercent.Value
                    Case Is > 0
                        txtNccdAmt.Text = Convert.ToDouble(txtNccdPercent.Value * txtBillAmount.Value) * 0.01
                    Case Is = 0
                        txtNccdAmt.Text = 0
                End Select

                ' In exclusive mode the base is qty, or total qty with free when TaxonFreeSales is
                ' set, times the bill rate. NCCD and txtTaxSuff are then added to it, and the
                ' discounts too when TaxAfterDiscSales is set.
                If oOPTION1.SaleTaxType = 0 Then         '------ NOT INCLUSIVE OF TAX
                    ' The discounts added here are negative, so they lower the base. With qty 10,
                    ' free 2, rate 100 and TaxonFreeSales set, the base is 1200, and a -145
                    ' discount takes it to 1055.
                    If oOPTION1.TaxAfterDiscSales = True Then
                        If oOPTION1.TaxonFreeSales = True Then
                            TxtTaxableAmt.Text = CDec(txtTotQty.Value * txtBillRate.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        Else
                            TxtTaxableAmt.Text = CDec(txtQty.Value * txtBillRate.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        End If
                    Else
                        If oOPTION1.TaxonFreeSales = True Then
                            TxtTaxableAmt.Text = CDec(txtTotQty.Value * txtBillRate.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        Else
                            TxtTaxableAmt.Text = CDec(txtQty.Value * txtBillRate.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        End If
                    End If
                    ' Tax is the taxable amount times the percent over 100, so 1000 at 18% gives
                    ' 180.
                    txtTaxAmt.Text = Convert.ToDouble(TxtTaxableAmt.Value * TxtTaxPercent.Value) * 0.01
                ElseIf oOPTION1.SaleTaxType = 1 Then    '------ INCLUSIVE  OF TAX
                    ' Inclusive mode takes the per-unit price as the MRP divided by the obs1 row's
                    ' ConversionRatio. MRP 120 with ratio 12 gives 10 a unit, and 50 for qty 5.
                    ' When txtMrpAll is zero, the taxable amount keeps its previous value.
                    If oOPTION1.TaxAfterDiscSales = True Then
                        If txtMrpAll.Value > 0 Then
                            If oOPTION1.TaxonFreeSales = True Then
                                TxtTaxableAmt.Text = (txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtTotQty.Value + _
                                                                         (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                            Else
                                TxtTaxableAmt.Text = (txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtQty.Value + _
                                                        (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                            End If
                        End If
                    Else
                        If txtMrpAll.Value > 0 Then
                            If oOPTION1.TaxonFreeSales = True Then
                                TxtTaxableAmt.Text = (txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtTotQty.Value
                            Else
                                TxtTaxableAmt.Text = (txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtQty.Value
                            End If
                        End If
                    End If
                    ' Tax uses the same percent-of-taxable formula as exclusive mode.
                    txtTaxAmt.Text = Convert.ToDouble(TxtTaxableAmt.Value * TxtTaxPercent.Value) * 0.01
                End If

                ' When the item's YN1 flag is true, cess is charged on the MRP-based amount for
                ' paid qty only. Otherwise it is charged on the taxable amount. If YN1 is true but
                ' MRP is zero, or the cess percent is negative, the previous cess amount stays.
                If txtCessPercent.Value > 0 Then
                    Dim oYN As Object = DataMaster.oSQL.Run.GetValue("SELECT YN1 FROM ItemDetails WHERE itemID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    If oYN IsNot Nothing AndAlso oYN = True Then
                        Dim GrossAmt As Decimal
                        GrossAmt = 0
                        If txtMrpAll.Value > 0 Then
                            GrossAmt = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtQty.Value)
                            txtCessAmt.Text = (Convert.ToDouble(txtCessPercent.Value * (GrossAmt))) * 0.01
                        End If

                    Else
                        txtCessAmt.Text = (Convert.ToDouble(txtCessPercent.Value * TxtTaxableAmt.Value)) * 0.01
                    End If
                ElseIf txtCessPercent.Value = 0 Then
                    txtCessAmt.Text = 0
                End If

                If txtAddlCessRt.Value > 0 Then
                    ' When AddlCessOn holds "Per Main Unit" or "Per Alt Unit", the additional cess
                    ' is a fixed amount per billed unit. Any other text makes it a percent of the
                    ' bill amount. A blank AddlCessOn leaves the amount as it was.
                    Dim oCessType As Object = DataMaster.oSQL.Run.GetValue("SELECT AddlCessOn FROM items WHERE hID= " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    If oCessType.ToString.Trim <> "" Then
                        If oCessType.ToString.Trim = "Per Main Unit" Or oCessType = "Per Alt Unit" Then
                            ' A fixed amount per paid unit, so a rate of 2 on qty 10 gives 20;
                            ' free goods are not charged.
                            txtAddlCessAmt.Text = (txtAddlCessRt.Value * txtQty.Value)
                        Else
                            ' Percent mode uses the bill amount before discounts, as NCCD does.
                            txtAddlCessAmt.Text = (Convert.ToDouble(txtAddlCessRt.Value * txtBillAmount.Value)) * 0.01
                        End If
                    End If
                Else
                    txtAddlCessAmt.Text = 0
                End If
                ' Net is bill, tax, signed discounts, cess, NCCD, txtTaxSuff and additional cess
                ' added together. With a 1000 bill, 180 tax and a -50 discount it is 1130.
                txtNetAmt.Text = txtBillAmount.Value + txtTaxAmt.Value + txtTotDiscAmt.Value + txtCessAmt.Value + txtNccdAmt.Value + txtTaxSuff.Value + txtAddlCessAmt.Value
                ' Net rate is spread over total qty, free goods included. A zero net amount or
                ' zero total qty gives a rate of 0 and avoids dividing by zero.
                If txtNetAmt.Value <> 0 And txtTotQty.Value <> 0 Then
                    txtNetRate.Text = txtNetAmt.Value / txtTotQty.Value
                Else : txtNetRate.Text = 0
                End If

                ' Exclusive mode takes tax and both cesses back out of net. This leaves bill plus
                ' discounts, NCCD and txtTaxSuff.
                If oOPTION1.SaleTaxType = 0 Then             '------ NOT INCLUSIVE OF TAX
                    txtGrossAmt.Text = txtNetAmt.Value - txtTaxAmt.Value - txtCessAmt.Value - txtAddlCessAmt.Value
                ElseIf oOPTION1.SaleTaxType = 1 Then        '------ INCLUSIVE  OF TAX
                    txtGrossAmt.Text = txtNetAmt.Value
                End If
                ' Net trade rate is per total qty. When neither condition holds, the previous rate
                ' stays.
                If oOPTION1.SaleTaxType = 0 And txtGrossAmt.Value <> 0 And txtTotQty.Value <> 0 Then          '------ NOT INCLUSIVE OF TAX
                    txtNetTradeRate.Text = txtGrossAmt.Value / txtTotQty.Value
                ElseIf oOPTION1.SaleTaxType = 1 And txtNetAmt.Value <> 0 And txtTotQty.Value <> 0 Then     '------ INCLUSIVE  OF TAX
                    txtNetTradeRate.Text = txtNetAmt.Value / txtTotQty.Value
                End If

                ' Margin over the purchase rate TxtPrate times total qty, so (95-80)*12 = 180.
                txtGrossProfit.Text = (txtNetTradeRate.Value - TxtPrate.Value) * txtTotQty.Value

                ' Adds this line's profit to lnTotProfit and subtracts lnGrossProfitBeforeEdit, so
                ' that stored figure is swapped for the current one.
                txtTotProfit.Text = (lnTotProfit + txtGrossProfit.Value) - lnGrossProfitBeforeEdit

                ' Purchase rate plus tax at the current percent, so 80 at 18% gives 94.4.
                TxtNetPurchaseRate.Text = System.Convert.ToDouble(TxtPrate.Value) + System.Convert.ToDouble(TxtPrate.Value) * TxtTaxPercent.Text * 0.01

            Catch ex As Exception
                ' Any failure partway through leaves the fields computed before it in place and
                ' reports the error.
                Call HisabError.clsCommon.ShowError(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' F4 dims this form to 10% opacity while frmItems1 is open modally, then restores it and takes
    ''' focus back. The Select has only Case Else, so ItemScreen does not change which dialog opens.
    ''' </summary>
    Private Sub txtProductName_KeyDown(sender As Object, e As KeyEventArgs) Handles txtProductName.KeyDown
        Try
            If e.KeyCode = Keys.F4 Then
                Me.Opacity = 0.1
                Select Case oOPTION1.ItemScreen
                    Case Else
                        Dim o As New frmItems1
                        Call o.ShowDialog()
                        Call o.Dispose()
                        o = Nothing
                End Select
                Me.Opacity = 1
                Me.Focus()
            End If
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the item dialog on the current obs row's itemID when obs has rows and that ID is
    ''' positive. Otherwise the dialog opens without an item. The form is refreshed after the dialog
    ''' closes.
    ''' </summary>
    Private Sub btnItem_Click1(sender As Object, e As EventArgs) Handles btnItem.Click
        Dim lnItemid As Integer = 0

        If obs.Count > 0 Then
            lnItemid = obs.Current("itemID")
        Else : lnItemid = 0
        End If

        Try

            Dim oItemForm As New frmItems1
            If lnItemid > 0 Then
                oItemForm.myItemid = lnItemid
            End If
            Call oItemForm.ShowDialog()
            Call oItemForm.Dispose()
            oItemForm = Nothing
            Me.Focus()
            Call Me.Refresh()
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Saves txtTDiscPer as the customer's trade discount, but only when the user's role allows
    ''' EditDiscountChart. koto stores that percent as a negative number once it has run.
    ''' myTradeDisc picks the chart: 1 saves nothing, 2 is per customer and item, 3 per customer and
    ''' the item's manufacturer, and 4 per customer alone. Each case counts matching rows, then
    ''' updates them if any exist and inserts a row if none do.
    ''' </summary>
    Private Sub InsertUpdateTradeDiscChart()
        If LocalUsrRole.EditDiscountChart = True Then
            Try
                Select Case myTradeDisc
                    Case 1
                    Case 2
                        'With_Item.TRADE_DISCOUNT
                        Dim RecCount As Object = DataMaster.oSQL.Run.GetValue("SELECT count(customerid) FROM item_discount WHERE customerid= " & _myCustomerID.ToString & " AND itemID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                        ' A Nothing count skips both the update and the insert.
                        If RecCount IsNot Nothing Then
                            If RecCount > 0 Then
                                Dim oChartREC As New sUpdateSQL
                                With oChartREC
                                    .TABLEc = "item_discount"
                                    .SETc = oLIB.GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)
                                    .WHEREc = "customerid= " & _myCustomerID.ToString & " AND ItemID = " & obs1.Current("hID").ToString
                                End With
                                Try
                                    ' A failed update or insert shows the message and stack trace
                                    ' in two boxes and does not reach the outer handler.
                                    Call DataMaster.oSQL.Run.UpdateCommand(oChartREC.GetSql)
                                Catch ex As Exception
                                    System.Windows.Forms.MessageBox.Show(ex.Message)
                                    MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                                Finally
                                End Try
                            Else
                                Dim TABLEc As String = "item_discount"
                                Dim COLUMNc As String = "customerid,itemID,TradeDiscPercent"
                                Dim VALUEc As String = _myCustomerID.ToString & "," & obs1.Current("hID").ToString & "," & txtTDiscPer.Text.ToString
                                Try
                                    Call DataMaster.oSQL.Run.InsertCommand(TABLEc, COLUMNc, VALUEc, eConnString.BussinessOrData)
                                Catch ex As Exception
                                    System.Windows.Forms.MessageBox.Show(ex.Message)
                                    MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                                Finally
                                End Try
                            End If
                        End If
                    Case 3
                        'With_Mfg.TRADE_DISCOUNT
                        Dim iMfgID As Integer = 0
                        ' Looks up the item's manufacturer, which becomes the key of the
                        ' mfg_discount row.
                        iMfgID = DataMaster.oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)

                        Dim RecCount As Object = DataMaster.oSQL.Run.GetValue("SELECT count(customerid) FROM mfg_discount WHERE customerid= " & _myCustomerID.ToString & " AND mfgID = " & iMfgID.ToString, eConnString.BussinessOrData)
                        If RecCount IsNot Nothing Then
                            If RecCount > 0 Then
                                Dim oChartREC As New sUpdateSQL
                                With oChartREC
                                    .TABLEc = "mfg_discount"
                                    .SETc = oLIB.GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)
                                    .WHEREc = "customerid= " & _myCustomerID.ToString & " AND mfgID = " & iMfgID.ToString
                                End With
                                Try
                                    Call DataMaster.oSQL.Run.UpdateCommand(oChartREC.GetSql)
                                Catch ex As Exception
                                    System.Windows.Forms.MessageBox.Show(ex.Message)
                                    MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                                Finally
                                End Try
                            Else
                                Dim TABLEc As String = "mfg_discount"
                                Dim COLUMNc As String = "customerid,mfgID,TradeDiscPercent"
                                Dim VALUEc As String = _myCustomerID.ToString & "," & iMfgID.ToString & "," & txtTDiscPer.Text.ToString
                                Try
                                    Call DataMaster.oSQL.Run.InsertCommand(TABLEc, COLUMNc, VALUEc, eConnString.BussinessOrData)
                                Catch ex As Exception
                                    System.Windows.Forms.MessageBox.Show(ex.Message)
                                    MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                                Finally
                                End Try
                            End If
                        End If
                    Case 4
                        'With_CS_Trade_Disc_PER100.TRADE_DISCOUNT
                        Dim RecCount As Object = DataMaster.oSQL.Run.GetValue("SELECT count(customerid) FROM trade_discount WHERE customerid= " & _myCustomerID.ToString, eConnString.BussinessOrData)
                        ' The customer-wide chart is keyed only by customerid, so each customer
                        ' has one percent for all items.
                        If RecCount > 0 Then
                            Dim oChartREC As New sUpdateSQL
                            With oChartREC
                                .TABLEc = "trade_discount"
                                .SETc = oLIB.GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)
                                .WHEREc = "customerid= " & _myCustomerID.ToString
                            End With
                            Try
                                Call DataMaster.oSQL.Run.UpdateCommand(oChartREC.GetSql)
                            Catch ex As Exception
                                System.Windows.Forms.MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally
                            End Try
                        Else
                            Dim TABLEc As String = "trade_discount"
                            Dim COLUMNc As String = "customerid,TradeDiscPercent"
                            Dim VALUEc As String = _myCustomerID.ToString & "," & txtTDiscPer.Text.ToString
                            Try
                                Call DataMaster.oSQL.Run.InsertCommand(TABLEc, COLUMNc, VALUEc, eConnString.BussinessOrData)
                            Catch ex As Exception
                                System.Windows.Forms.MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally
                            End Try
                        End If
                End Select
            Catch ex As Exception
                Call HisabError.clsCommon.ShowError(ex)
            End Try
        End If
    End Sub

End Class
End Namespace
