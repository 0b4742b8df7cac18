' Works out the money fields of one sales line on the form each time one of its inputs is
' validated. The order is bill amount, discounts, NCCD, taxable amount, tax, cess, additional
' cess, net amount, rates and profit. koto does this work and reads shared state: the current rows
' of obs and obs1, the sales settings in oOPTION1, and the running totals lnTotProfit and
' lnGrossProfitBeforeEdit. Other handlers ask for the item-discount type, turn a typed discount
' amount into a percentage, open the item form, and store the trade-discount percentage in one of
' three customer discount tables.
Imports HisabSys

Namespace HisabGST
Partial Public Class GaldatecGST
    Inherits HisabSys.oFormBase

#Region "Gross Amount Processing"

#Region "Item Discount Processing"
    ''' <summary>
    ''' Runs only when the item-discount value differs from IDiscBeforeChange, so leaving the field
    ''' unchanged shows no dialog. The modal choice dialog's myChoice is read after Dispose and kept
    ''' in myItemDisc, and focus then goes back to this form.
    ''' </summary>
    Private Sub txtIDiscPer_Validating(sender As Object, e As System.EventArgs) Handles txtIDiscPer.Validating
        Try
            If txtIDiscPer.Value <> IDiscBeforeChange Then
                Dim fcht As New frmChoiceItemDiscountType
                fcht.ShowDialog()
                fcht.Dispose()
                myItemDisc = fcht.myChoice
                Me.Focus()
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub


    Private Sub txtQty_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtQty.KeyDown

    End Sub
    ''' <summary>
    ''' Pressing N treats the number in the item-discount field as an amount and rewrites it as a
    ''' percentage of rate times quantity, for example 50 * 100 / (100 * 5) = 10. The caret moves to
    ''' the end and focus moves to the trade-discount field. If the discount or rate is not
    ''' positive, or the quantity is zero, the key changes nothing.
    ''' </summary>
    Private Sub txtIDiscPer_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtIDiscPer.KeyDown
        Try

            If e.KeyCode = Keys.N Then
                If txtIDiscPer.Value > 0 And txtBillRate.Value > 0 And txtQty.Value <> 0 Then
                    txtIDiscPer.Text = (txtIDiscPer.Value * 100) / (txtBillRate.Value * txtQty.Value)
                    txtIDiscPer.Select(Len(txtIDiscPer.Text), 0)
                    txtTDiscPer.Focus()
                End If
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub
#End Region

#Region "Quantity Changed"

    ''' <summary>
    ''' The Validated event of every input that feeds the line is routed here, so leaving any of
    ''' them recomputes all derived fields.
    ''' </summary>
    Private Sub txtQty_Validated(sender As Object, e As System.EventArgs) Handles cboTaxPercent.Validated, txtTdiscAmt.Validated, TxtExtraDiscount.Validated, txtTDiscPer.Validated, txtIDiscPer.Validated, txtFree.Validated, txtQty.Validated, txtMrpAll.Validated, txtBillRate.Validated, txtTotQty.Validated, txtNccdPercent.Validated, txtTaxSuff.Validated, txtCessPercent.Validated, txtAddlCessRt.Validated
        koto()
    End Sub
    ''' <summary>
    ''' Runs only when obs and obs1 both have rows, because later steps read ConversionRatio and hID
    ''' from obs1.Current. The steps must stay in this order, since each one reads the Value of
    ''' fields written by earlier ones. If an exception is raised, it is shown and the fields not
    ''' yet written keep their old values.
    ''' </summary>
    Private Sub koto()
        If obs.Count > 0 And obs1.Count > 0 Then
            Try

                ' Val takes the leading number of the combo text, so "18%" gives 18.
                TxtTaxPercent.Text = Val(cboTaxPercent.Text)
                ' Total quantity includes free items, but the bill amount uses only the paid
                ' quantity.
                txtTotQty.Text = txtQty.Value + txtFree.Value
                txtBillAmount.Text = txtQty.Value * txtBillRate.Value
                ' Discounts are stored as negative numbers: a positive entry has its sign flipped
                ' before the amount is taken. For example, 10 on a bill of 1000 becomes -10 and an
                ' amount of -100. A negative entry is used as it stands.
                If txtIDiscPer.Value > 0 Then
                    txtIDiscPer.Text = -1 * txtIDiscPer.Value
                    txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
                Else
                    txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
                End If

                ' With TradeDisAfterIdisSales, the trade discount is taken on the bill after the
                ' item discount. For a bill of 1000, an item discount of -100 and 5%, that gives
                ' -5 * 900 * 0.01 = -45; without the option it is -50.
                If oOPTION1.TradeDisAfterIdisSales Then
                    If txtTDiscPer.Value > 0 Then
                        txtTDiscPer.Text = -1 * txtTDiscPer.Value
                        txtTdiscAmt.Text = txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value) * 0.01
                    Else
                        txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01
                    End If
                Else
                    If txtTDiscPer.Value > 0 Then
                        txtTDiscPer.Text = -1 * txtTDiscPer.Value
                        txtTdiscAmt.Text = txtTDiscPer.Value * (txtBillAmount.Value) * 0.01
                    Else
                        txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value)) * 0.01
                    End If
                End If

                ' The extra discount is an amount, not a percentage, and is made negative like the
                ' others. A negative entry is left as it is.
                If TxtExtraDiscount.Value > 0 Then
                    TxtExtraDiscount.Text = -1 * TxtExtraDiscount.Value
                ElseIf TxtExtraDiscount.Value = 0 Then
                    TxtExtraDiscount.Text = 0
                End If
                ' The total is a sum of negative amounts, so adding it to the net amount lowers
                ' it.
                txtTotDiscAmt.Text = txtIDiscAmt.Value _
                    + txtTdiscAmt.Value + TxtExtraDiscount.Value


                ' The NCCD amount is a percentage of the bill amount. A negative percentage
                ' matches neither branch, so the earlier amount stays.
                If txtNccdPercent.Value > 0 Then
                    txtNccdAmt.Text = (txtNccdPercent.Value * txtBillAmount.Value) * 0.01
                ElseIf txtNccdPercent.Value = 0 Then
                    txtNccdAmt.Text = 0
                End If

                If oOPTION1.SaleTaxType = 0 Then
                    'oOPTION1.SaleTaxType = Sale Tax Included types
                    ' 0 = All values inclusive
                    ' 1 = MRP inclusive.
                    If oOPTION1.TaxAfterDiscSales Then
                        ' Only with TaxAfterDiscSales do the discounts lower the taxable amount.
                        ' TaxonFreeSales decides whether free items join the quantity.
                        If oOPTION1.TaxonFreeSales Then
                            'oOPTION1.TaxonFreeSales = If Tax is to be calculated on Free items, then True
                            TxtTaxableAmt.Text = (txtTotQty.Value * txtBillRate.Value) _
                                + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        Else
                            ' Example: quantity 10, rate 100 and discounts of -150 give 1000 - 150
                            ' = 850 before NCCD and TaxSuff are added. With TaxonFreeSales and 2
                            ' free items, the quantity would be 12.
                            TxtTaxableAmt.Text = (txtQty.Value * txtBillRate.Value) _
                                + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value

                        End If
                    Else
                        If oOPTION1.TaxonFreeSales Then
                            'oOPTION1.TaxonFreeSales = If Tax is to be calculated on Free items, then True
                            TxtTaxableAmt.Text = (txtTotQty.Value * txtBillRate.Value) _
                                + txtNccdAmt.Value + txtTaxSuff.Value
                        Else
                            ' Without TaxAfterDiscSales the discounts do not lower the taxable
                            ' amount, but NCCD and TaxSuff are still added.
                            TxtTaxableAmt.Text = (txtQty.Value * txtBillRate.Value) _
                                + txtNccdAmt.Value + txtTaxSuff.Value
                        End If
                    End If

                    ' Tax is a percentage of the taxable amount, so 850 at 18% gives 153.
                    txtTaxAmt.Text = (TxtTaxableAmt.Value * TxtTaxPercent.Value) * 0.01
                ElseIf oOPTION1.SaleTaxType = 1 Then


                    ' Reset first, so that an MRP of zero or less leaves the taxable amount, and
                    ' the tax, at zero.
                    TxtTaxableAmt.Text = 0
                    If oOPTION1.TaxAfterDiscSales Then
                        ' With MRP 0 the taxable amount is not recomputed and stays at zero, so the
                        ' tax below is zero as well.
                        If txtMrpAll.Value > 0 Then
                            If oOPTION1.TaxonFreeSales Then
                                ' The MRP is divided by obs1's ConversionRatio to give a per-unit
                                ' price. For example, MRP 120 with ratio 12 and quantity 5 gives
                                ' 10 * 5 = 50, before the negative discounts and the additions.
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtTotQty.Value) _
                                    + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                            Else
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtQty.Value) _
                                    + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value

                            End If
                        End If
                    Else
                        If txtMrpAll.Value > 0 Then
                            If oOPTION1.TaxonFreeSales Then
                                ' In this branch, the MRP-based amount is not lowered by discounts
                                ' and gets no NCCD or TaxSuff.
                                TxtTaxableAmt.Text = (txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtTotQty.Value
                            Else
                                TxtTaxableAmt.Text = (txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtQty.Value
                            End If
                        End If
                    End If

                    ' If SaleTaxType is neither 0 nor 1, the taxable and tax amounts are not
                    ' touched.
                    txtTaxAmt.Text = (TxtTaxableAmt.Value * TxtTaxPercent.Value) * 0.01

                End If

                ' The basis for cess comes from ItemDetails.YN1 for the current item. When YN1 is
                ' true, cess is taken on the MRP value of the paid quantity, not on the taxable
                ' amount. For example, MRP 120, ratio 12, quantity 5 and 12% give 6. When YN1 is
                ' true but there is no MRP, the cess amount is left unchanged. A missing row or a
                ' false value falls back to the taxable amount.
                If txtCessPercent.Value > 0 Then

                    Dim oYN As Object
                    oYN = DataMaster.oSQL.Run.GetValue("SELECT YN1 FROM ItemDetails WHERE itemID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    If oYN IsNot Nothing Then
                        If oYN = True Then

                            Dim GrossAmt As Decimal = 0

                            If txtMrpAll.Value > 0 Then
                                GrossAmt = (txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtQty.Value
                                txtCessAmt.Text = (txtCessPercent.Value * GrossAmt) * 0.01
                            End If
                        Else
                            txtCessAmt.Text = (txtCessPercent.Value * (TxtTaxableAmt.Value)) * 0.01

                        End If
                    Else
                        txtCessAmt.Text = (txtCessPercent.Value * (TxtTaxableAmt.Value)) * 0.01
                    End If


                ElseIf txtCessPercent.Value = 0 Then
                    txtCessAmt.Text = 0
                End If

                ' Unlike the fields above, any additional-cess rate that is not positive, negative
                ' ones included, sets the amount to zero.
                If txtAddlCessRt.Value > 0 Then
                    Dim oCessType As Object = DataMaster.oSQL.Run.GetValue("SELECT AddlCessOn FROM items WHERE hID= " & obs1.Current("hID").ToString, eConnString.BussinessOrData)

                    If oCessType.ToString.Trim <> "" Then
                        ' The text read from items.AddlCessOn decides the basis. The two unit forms
                        ' give a flat rate per billed quantity; anything else gives a percentage
                        ' of the bill amount. An empty value leaves the amount unchanged.
                        If oCessType.ToString.Trim = "Per Main Unit" Or oCessType = "Per Alt Unit" Then

                            ' A per-unit rate multiplies the paid quantity, so a rate of 2 on
                            ' quantity 5 gives 10. The percentage form on a bill of 1000 would
                            ' give 20.
                            txtAddlCessAmt.Text = txtAddlCessRt.Value * txtQty.Value

                        Else
                            txtAddlCessAmt.Text = (txtAddlCessRt.Value * txtBillAmount.Value) * 0.01
                        End If

                    End If
                Else
                    txtAddlCessAmt.Text = 0
                End If


                ' The discounts are already negative, so this is bill amount plus tax, cess, NCCD
                ' and TaxSuff, less the discounts.
                txtNetAmt.Text = txtBillAmount.Value + txtTaxAmt.Value + txtTotDiscAmt.Value + txtCessAmt.Value + txtAddlCessAmt.Value + txtNccdAmt.Value + txtTaxSuff.Value

                ' The rate is divided by the total quantity including free items. The zero check
                ' avoids a division by zero.
                If txtNetAmt.Value <> 0 And txtTotQty.Value <> 0 Then
                    txtNetRate.Text = txtNetAmt.Value / txtTotQty.Value
                Else
                    txtNetRate.Text = 0

                End If


                ' Under SaleTaxType 0, tax and both cesses are taken back out of the net amount.
                ' Under SaleTaxType 1, gross equals net.
                If oOPTION1.SaleTaxType = 0 Then
                    txtGrossAmt.Text = txtNetAmt.Value - txtTaxAmt.Value - txtCessAmt.Value - txtAddlCessAmt.Value
                ElseIf oOPTION1.SaleTaxType = 1 Then
                    txtGrossAmt.Text = txtNetAmt.Value
                End If

                ' The trade rate is gross, or net for SaleTaxType 1, spread over the total
                ' quantity. If no branch matches, the old rate stays unless the net amount is
                ' zero.
                If oOPTION1.SaleTaxType = 0 And txtGrossAmt.Value <> 0 And txtTotQty.Value <> 0 Then
                    txtNetTradeRate.Text = txtGrossAmt.Value / txtTotQty.Value
                ElseIf oOPTION1.SaleTaxType = 1 And txtNetAmt.Value <> 0 And txtTotQty.Value <> 0 Then
                    txtNetTradeRate.Text = txtNetAmt.Value / txtTotQty.Value
                ElseIf txtNetAmt.Value = 0 Then
                    txtNetTradeRate.Text = 0
                End If

                ' Profit is the margin over the purchase rate times the total quantity. A trade
                ' rate of 85, a purchase rate of 80 and a total quantity of 12 give 60.
                txtGrossProfit.Text = (txtNetTradeRate.Value - TxtPrate.Value) * txtTotQty.Value



                ' The line's profit from before the edit is swapped for its new profit, so it is
                ' not counted twice. A total of 500, an old line profit of 60 and a new one of 72
                ' give 512.
                txtTotProfit.Text = ((lnTotProfit + txtGrossProfit.Value) - lnGrossProfitBeforeEdit)


                ' The purchase rate is raised by the line's tax percentage, so 80 at 18% gives
                ' 94.4.
                TxtNetPurchaseRate.Text = CType(TxtPrate.Value, Double) + (CType(TxtPrate.Value, Double) * CType(TxtTaxPercent.Text, Double) * 0.01)

            Catch ex As Exception
                MyError.ViewSingle(ex)
            End Try

        End If

    End Sub
#End Region

    ''' <summary>
    ''' On F4, the form dims to 10% opacity while frmItems1 is open as a modal dialog, then returns
    ''' to full opacity and takes focus back.
    ''' </summary>
    Private Sub txtProductName_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtProductName.KeyDown
        Try
            If e.KeyCode = Keys.F4 Then
                Me.Opacity = 0.1


                Dim iID As Integer = oOPTION1.ItemScreen
                Dim frmItm As New frmItems1

                frmItm.ShowDialog()
                frmItm.Dispose()
                frmItm = Nothing
                Me.Opacity = 1
                Me.Focus()
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex)
            Exit Sub
        End Try


    End Sub


    ''' <summary>
    ''' The item form opens on the itemID of obs's current row when there is one and it is positive.
    ''' Otherwise it opens with no item chosen. Refresh redraws this form after the dialog closes.
    ''' </summary>
    Private Overloads Sub btnItem_Click1(sender As System.Object, e As System.EventArgs) Handles btnItem.Click

        Dim oBindingID As Integer = 0

        If obs.Count > 0 Then
            oBindingID = obs.Current("itemID")
        Else
            oBindingID = 0
        End If

        Try
            Dim frmItm As New frmItems1
            If oBindingID > 0 Then
                frmItm.myItemid = oBindingID
            End If

            frmItm.ShowDialog()
            frmItm.Dispose()
            frmItm = Nothing

            Me.Focus()
            Me.Refresh()

        Catch ex As Exception
            MyError.ViewSingle(ex)
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Only users whose role allows editing the discount chart get past the first check.
    ''' myTradeDisc picks the scope: 1 saves nothing, 2 is per customer and item, 3 is per customer
    ''' and the item's manufacturer, and 4 is per customer only. Any other value does nothing. Each
    ''' case counts existing rows, then updates the row if one exists or inserts a new one. The
    ''' percentage saved is the field's text, which koto makes negative.
    ''' </summary>
    Private Sub InsertUpdateTradeDiscChart()
        If LocalUsrRole.EditDiscountChart = False Then Exit Sub
        Try
            Select Case myTradeDisc
                Case 1
                Case 2
                    Dim RecCount As Object
                    ' When the count comes back as Nothing, no row is updated or inserted.
                    RecCount = DataMaster.oSQL.Run.GetValue("SELECT count(customerid) FROM item_discount WHERE customerid= " & _myCustomerID.ToString & _
                                                                    " AND itemID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    Dim UpSql As sUpdateSQL
                    If RecCount IsNot Nothing Then
                        If RecCount > 0 Then
                            'Modify Existing Record
                            UpSql.TABLEc = "item_discount"
                            UpSql.SETc = oLIB.GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString)
                            UpSql.WHEREc = "customerid= " & _myCustomerID.ToString & " AND ItemID = " & obs1.Current("hID").ToString
                            Try
                                ' A database error is shown as two message boxes, the message and
                                ' then the stack trace. It goes no further, so the method ends
                                ' normally.
                                DataMaster.oSQL.Run.UpdateCommand(UpSql.GetSql)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally
                            End Try
                        Else
                            'Insert New Record
                            Dim sTable As String = "item_discount"
                            Dim sFields As String = "customerid,itemID,TradeDiscPercent"
                            Dim sValues As String = _myCustomerID.ToString & _
                                              "," & obs1.Current("hID").ToString & _
                                              "," & txtTDiscPer.Text.ToString
                            Try
                                DataMaster.oSQL.Run.InsertCommand(sTable, sFields, sValues, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally
                            End Try
                        End If
                    End If
                Case 3
                    Dim iMfgID As Integer = 0
                    ' The manufacturer is looked up from Items, so the saved discount covers every
                    ' item of that manufacturer for this customer.
                    iMfgID = DataMaster.oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)

                    Dim RecCount As Object
                    RecCount = DataMaster.oSQL.Run.GetValue("SELECT count(customerid) FROM mfg_discount WHERE customerid= " & _myCustomerID.ToString & _
                                                                    " AND mfgID = " & iMfgID.ToString, eConnString.BussinessOrData)
                    Dim UpSql As sUpdateSQL
                    If RecCount IsNot Nothing Then
                        If RecCount > 0 Then
                            'Modify Existing Record
                            UpSql.TABLEc = "mfg_discount"
                            UpSql.SETc = oLIB.GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString)
                            UpSql.WHEREc = "customerid= " & _myCustomerID.ToString & " AND mfgID = " & iMfgID.ToString
                            Try
                                DataMaster.oSQL.Run.UpdateCommand(UpSql.GetSql)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally
                            End Try
                        Else
                            'Insert New Record
                            Dim sTable As String = "mfg_discount"
                            Dim sFields As String = "customerid,mfgID,TradeDiscPercent"
                            Dim sValues As String = _myCustomerID.ToString & _
                                              "," & iMfgID.ToString & _
                                              "," & txtTDiscPer.Text.ToString
                            Try
                                DataMaster.oSQL.Run.InsertCommand(sTable, sFields, sValues, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally
                            End Try
                        End If
                    End If


                Case 4

                    Dim RecCount As Object
                    ' In this case the count is compared without a Nothing check, so the choice
                    ' between update and insert depends only on RecCount > 0.
                    RecCount = DataMaster.oSQL.Run.GetValue("SELECT count(customerid) FROM trade_discount WHERE customerid= " & _myCustomerID.ToString, eConnString.BussinessOrData)
                    Dim UpSql As sUpdateSQL
                    If RecCount > 0 Then
                        'Modify Existing Record
                        UpSql.TABLEc = "trade_discount"
                        UpSql.SETc = oLIB.GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString)
                        UpSql.WHEREc = "customerid= " & _myCustomerID.ToString
                        Try
                            DataMaster.oSQL.Run.UpdateCommand(UpSql.GetSql)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                        Finally
                        End Try
                    Else
                        'Insert New Record
                        Dim sTable As String = "trade_discount"
                        Dim sFields As String = "customerid,TradeDiscPercent"
                        Dim sValues As String = _myCustomerID.ToString & _
                                          "," & txtTDiscPer.Text.ToString
                        Try
                            DataMaster.oSQL.Run.InsertCommand(sTable, sFields, sValues, eConnString.BussinessOrData)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                        Finally
                        End Try
                    End If

            End Select

        Catch ex As Exception
            MyError.ViewSingle(ex)
            Exit Sub
        End Try

    End Sub


#End Region
End Class
End Namespace
