' Recalculates one sales line of a GST bill whenever an input field is left, and keeps the
' customer discount charts in the database in step with the discounts entered. The central routine
' works in a fixed order: quantity and bill amount, then item, trade, extra and total discount,
' NCCD, taxable amount and tax, cess and additional cess, and finally net amount, rates, gross
' profit and running bill totals. Each stage reads text boxes filled by earlier stages, so the
' order matters. Options on oOPTION1 pick between rate-based and MRP-based tax, whether tax
' follows discounts, and whether free units are taxed. The two chart routines count existing rows,
' then update or insert, and only run when the user's role allows chart edits.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabGST.HisabError

Namespace HisabGST
Partial Public Class GaldatecPositiveDiscount
    Inherits HisabSys.oFormBase


    ''' <summary>
    ''' Pressing N in the item discount percent box converts the typed figure in place instead of
    ''' recalculating the line.
    ''' </summary>
    Private Sub txtIDiscPer_KeyDown(sender As Object, e As KeyEventArgs) Handles txtIDiscPer.KeyDown
        Try
            If e.KeyCode = Keys.N Then
                If txtIDiscPer.Value > 0 And txtBillRate.Value > 0 And txtQty.Value > 0 Then
                    ' Treats the typed value as a discount amount and turns it into a percent of
                    ' the bill, e.g. 50 off 10 units at 100 gives 5. Runs only when the
                    ' percent, the bill rate and the quantity are positive.
                    txtIDiscPer.Text = ((txtIDiscPer.Value * 100) / (txtBillRate.Value * txtQty.Value))
                    ' Moves the caret to the end of the rewritten text before focus passes to the
                    ' trade discount box.
                    txtIDiscPer.Select(Len(txtIDiscPer.Text), 0)
                    txtTDiscPer.Focus()
                End If
            End If
        Catch ex As Exception

            ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' One handler covers every editable line field, so leaving any of them reruns the full line
    ''' calculation.
    ''' </summary>
    Private Sub txtQty_Validated(sender As Object, e As EventArgs) Handles txtBillRate.Validated, txtQty.Validated, txtTdiscAmt.Validated, txtIDiscPer.Validated, txtTDiscPer.Validated, TxtExtraDiscount.Validated, txtMrpAll.Validated, txtFree.Validated, txtTotQty.Validated, txtTaxSuff.Validated, cboTaxPercent.Validated, txtNccdPercent.Validated, txtCessPercent.Validated, txtAddlCessRt.Validated

        koto()

    End Sub

    ''' <summary>
    ''' Needs a current row in both obs and obs1, because obs1 supplies ConversionRatio and hID
    ''' below; with either list empty nothing is recalculated. Any exception is shown and the fields
    ''' already written keep their new values.
    ''' </summary>
    Private Sub koto()
        If obs.Count > 0 And obs1.Count > 0 Then
            Try

                ' Val takes the leading number of the combo text and gives 0 when there is none.
                TxtTaxPercent.Text = Val(cboTaxPercent.Text)

                ' Total quantity includes free units. The bill amount uses paid units only, e.g.
                ' qty 10, free 2, rate 50 gives total 12 and bill 500.
                txtTotQty.Text = txtQty.Value + txtFree.Value

                txtBillAmount.Text = txtQty.Value * txtBillRate.Value

                'Discount Calculate

                If txtIDiscPer.Value > 0 Then
                    ' Writing Value back to Text puts the typed percent into normalized numeric
                    ' form. Both branches compute the amount the same way.
                    txtIDiscPer.Text = txtIDiscPer.Value
                    txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value * 0.01)
                Else
                    txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value * 0.01)
                End If


                ' The trade discount base depends on the option. With bill 1000 and item discount
                ' 10 (amount 100), a trade discount of 5 gives 55 when the option is on (base 1000
                ' + 100) and 50 when it is off.
                If ModuleMain1.oOPTION1.TradeDisAfterIdisSales = True Then
                    If txtTDiscPer.Value > 0 Then
                        txtTDiscPer.Text = txtTDiscPer.Value
                        txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value) * 0.01)
                    Else
                        txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value) * 0.01)
                    End If
                Else
                    If txtTDiscPer.Value > 0 Then
                        txtTDiscPer.Text = txtTDiscPer.Value
                        txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value) * 0.01)
                    Else
                        txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value) * 0.01)
                    End If
                End If

                'Extra Discount
                If TxtExtraDiscount.Value > 0 Then
                    ' A positive extra discount is flipped to negative, so after this step the
                    ' field is never positive. A negative value is left as typed.
                    TxtExtraDiscount.Text = -1 * TxtExtraDiscount.Value
                ElseIf TxtExtraDiscount.Value = 0 Then
                    TxtExtraDiscount.Text = 0
                End If

                'Total Discaount
                txtTotDiscAmt.Text = (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value)


                'Nccd
                If txtNccdPercent.Value > 0 Then
                    ' NCCD is a percent of the bill amount. A negative percent matches neither
                    ' branch, so the old amount stays.
                    txtNccdAmt.Text = (txtNccdPercent.Value * txtBillAmount.Value * 0.01)
                ElseIf txtNccdPercent.Value = 0 Then
                    txtNccdAmt.Text = 0
                End If

                'textable Amount
                If oOPTION1.SaleTaxType = 0 Then
                    If oOPTION1.TaxAfterDiscSales = True Then

                        If oOPTION1.TaxonFreeSales = True Then
                            ' With tax on free sales, free units are taxed at the bill rate, e.g.
                            ' qty 10 plus 2 free at rate 50 gives a base of 600 instead of 500.
                            TxtTaxableAmt.Text = txtTotQty.Value * txtBillRate.Value + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        Else
                            TxtTaxableAmt.Text = txtQty.Value * txtBillRate.Value + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        End If
                    Else
                        If oOPTION1.TaxonFreeSales = True Then
                            TxtTaxableAmt.Text = txtTotQty.Value * txtBillRate.Value + txtNccdAmt.Value + txtTaxSuff.Value
                        Else
                            TxtTaxableAmt.Text = txtQty.Value * txtBillRate.Value + txtNccdAmt.Value + txtTaxSuff.Value
                        End If
                    End If
                    ' Tax is a percent of the taxable amount, e.g. 18 on 600 gives 108.
                    txtTaxAmt.Text = (TxtTaxableAmt.Value * TxtTaxPercent.Value * 0.01)

                ElseIf oOPTION1.SaleTaxType = 1 Then
                    If oOPTION1.TaxAfterDiscSales = True Then

                        ' If the MRP is zero or less, the taxable amount keeps its previous value,
                        ' but tax is still recomputed from it.
                        If txtMrpAll.Value > 0 Then

                            If oOPTION1.TaxonFreeSales = True Then
                                ' The MRP is divided by the item's ConversionRatio before being
                                ' multiplied by quantity, e.g. MRP 120, ratio 12 and 10 units give
                                ' 100.
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtTotQty.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                            Else
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtQty.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                            End If
                        End If
                    Else

                        If txtMrpAll.Value > 0 Then

                            If oOPTION1.TaxonFreeSales = True Then
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtTotQty.Value)
                            Else
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtQty.Value)
                            End If
                        End If
                    End If
                    txtTaxAmt.Text = (TxtTaxableAmt.Value * TxtTaxPercent.Value * 0.01)
                End If

                'Cess Amount
                If txtCessPercent.Value > 0 Then
                    ' Cess is charged on the taxable amount, not on the bill amount. A negative
                    ' percent keeps the old cess.
                    txtCessAmt.Text = (txtCessPercent.Value * TxtTaxableAmt.Value * 0.01)
                ElseIf txtCessPercent.Value = 0 Then
                    txtCessAmt.Text = 0
                End If

                'Addl Cess Amount
                If txtAddlCessRt.Value > 0 Then

                    ' The item's AddlCessOn column decides how additional cess is charged. When it
                    ' is blank, the previous additional cess amount stays.
                    Dim s = oSQL.Run.GetValue("SELECT AddlCessOn FROM items WHERE hID= " & obs1.Current("hID").ToString(), eConnString.BussinessOrData)

                    If s.ToString.Trim <> "" Then

                        ' Per-unit additional cess is rate times paid quantity, e.g. 2 on 10 units
                        ' gives 20. Any other non-blank setting treats the rate as a percent of
                        ' the bill amount.
                        If s.ToString.Trim = "Per Main Unit" Or s = "Per Alt Unit" Then
                            txtAddlCessAmt.Text = txtAddlCessRt.Value * txtQty.Value

                        Else
                            txtAddlCessAmt.Text = (txtAddlCessRt.Value * txtBillAmount.Value * 0.01)
                        End If
                    End If

                Else
                    txtAddlCessAmt.Text = 0
                End If

                'NetAmount calculatation
                txtNetAmt.Text = (txtBillAmount.Value + txtTaxAmt.Value + txtTotDiscAmt.Value + txtCessAmt.Value + txtAddlCessAmt.Value + txtNccdAmt.Value + txtTaxSuff.Value)


                'NetRate Calculate here

                If txtNetAmt.Value > 0 And txtTotQty.Value > 0 Then
                    ' Net rate spreads the net amount over total quantity, free units included,
                    ' e.g. 1100 over 11 gives 100.
                    txtNetRate.Text = txtNetAmt.Value / txtTotQty.Value
                Else
                    txtNetRate.Text = 0
                End If

                'GrossAmount Calculate
                If oOPTION1.SaleTaxType = 0 Then
                    ' Under rate-based tax, gross amount strips tax and both cesses from net.
                    ' Under MRP tax it equals net. Other tax types keep the old gross amount.
                    txtGrossAmt.Text = txtNetAmt.Value - txtTaxAmt.Value - txtCessAmt.Value - txtAddlCessAmt.Value
                ElseIf oOPTION1.SaleTaxType = 1 Then
                    txtGrossAmt.Text = txtNetAmt.Value
                End If


                'Calculate Net Trade Rate
                If oOPTION1.SaleTaxType = 0 And txtGrossAmt.Value > 0 And txtTotQty.Value > 0 Then
                    ' If neither branch applies, net trade rate is reset to zero, and gross profit
                    ' below uses it.
                    txtNetTradeRate.Text = txtGrossAmt.Value / txtTotQty.Value

                ElseIf oOPTION1.SaleTaxType = 1 And txtNetAmt.Value > 0 And txtTotQty.Value > 0 Then
                    txtNetTradeRate.Text = txtNetAmt.Value / txtTotQty.Value
                Else
                    txtNetTradeRate.Text = 0
                End If

                'Gross Profit Calculate here
                txtGrossProfit.Text = (txtNetTradeRate.Value - TxtPrate.Value) * txtTotQty.Value


                ' The running totals add this line's new figure and remove what the line held
                ' before editing, so an edit replaces its contribution instead of counting twice.
                ' For example, total 500, old 40 and new 60 give 520.
                txtTotProfit.Text = ((lnTotProfit + txtGrossProfit.Value) - lnGrossProfitBeforeEdit)
                txtTotNet.Text = ((lnTotNetAmount + txtNetAmt.Value) - lnTotNetAmountBeforeEdit)

            Catch ex As Exception
                ShowError(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' F4 opens the item master as a modal dialog, with this form faded to near transparency until
    ''' it closes.
    ''' </summary>
    Private Sub txtProductName_KeyDown(sender As Object, e As KeyEventArgs) Handles txtProductName.KeyDown
        Try
            If e.KeyCode = Keys.F4 Then
                Me.Opacity = 0.1
                Dim lnVal = oOPTION1.ItemScreen
                Dim ofrm = New frmItems1
                ofrm.ShowDialog()
                ofrm.Dispose()
                ofrm = Nothing
                Me.Opacity = 1
                Me.Focus()
            End If

        Catch ex As Exception
            ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the item form on the current row's itemID when there is a row. Otherwise the form
    ''' opens with no item preset.
    ''' </summary>
    Private Sub btnItem_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnItem.Click

        Dim lnItemId As Integer

        If obs.Count > 0 Then
            lnItemId = obs.Current("itemID")
        Else
            lnItemId = 0
        End If

        Try

            Dim ofrm = New frmItems1
            If lnItemId > 0 Then
                ofrm.myItemid = lnItemId
            End If

            ofrm.ShowDialog()
            ofrm.Dispose()
            ofrm = Nothing
            Me.Focus()
            Me.Refresh()


        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Saves the trade discount percent to the chart scope chosen by myTradeDisc. Scope 1 writes
    ''' nothing, 2 is per customer and item, 3 is per customer and the item's manufacturer, and 4 is
    ''' one row per customer.
    ''' </summary>
    Private Sub InsertUpdateTradeDiscChart()

        If LocalUsrRole.EditDiscountChart = False Then Exit Sub

        Try
            ' Each writing case counts matching rows first, then updates when one exists or
            ' inserts otherwise. A failed write is shown in two message boxes and swallowed, so
            ' the rest of the method continues.
            Select Case myTradeDisc

                Case 1
                    'To be asked for Every itemDisc_only

                Case 2
                    'For This Customer and this Item Only

                    Dim exists = oSQL.Run.GetValue("SELECT count(customerid) FROM item_discount WHERE customerid= " & _myCustomerID.ToString & " AND itemID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)

                    If exists IsNot Nothing Then

                        If exists > 0 Then
                            'update

                            Dim oUpdate As New sUpdateSQL

                            With oUpdate
                                .TABLEc = "item_discount"
                                ' The update takes the box's text through GetExpr, while the
                                ' insert below formats Value with the invariant culture so the
                                ' decimal separator is always a point.
                                .SETc = oLIB.GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)


                                .WHEREc = "customerid= " & _myCustomerID.ToString & " AND ItemID = " & obs1.Current("hID").ToString

                                Try
                                    oSQL.Run.UpdateCommand(.GetSql)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                    MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                                Finally
                                End Try

                            End With

                        Else
                            'insert

                            Dim nTable = "item_discount"
                            Dim nCols = "customerid,itemID,TradeDiscPercent"
                            Dim nValues = _myCustomerID.ToString & "," & obs1.Current("hID").ToString & "," & txtTDiscPer.Value.ToString(System.Globalization.CultureInfo.InvariantCulture)


                            Try
                                oSQL.Run.InsertCommand(nTable, nCols, nValues, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally
                            End Try

                        End If
                    End If
                Case 3
                    'For This Customer and this Manufacturer
                    Dim mfgid As Integer = 0
                    ' The manufacturer comes from the item record of the current obs1 row. The
                    ' chart row is then keyed by customer and that manufacturer.
                    mfgid = oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)

                    Dim exists = oSQL.Run.GetValue("SELECT count(customerid) FROM mfg_discount WHERE customerid= " & _myCustomerID.ToString & " AND mfgID = " & mfgid.ToString, eConnString.BussinessOrData)

                    If exists IsNot Nothing Then

                        If exists > 0 Then
                            'update

                            Dim oUpdate As New sUpdateSQL

                            With oUpdate
                                .TABLEc = "mfg_discount"
                                .SETc = oLIB.GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)


                                .WHEREc = "customerid= " & _myCustomerID.ToString & " AND mfgID = " & mfgid.ToString

                                Try
                                    oSQL.Run.UpdateCommand(.GetSql)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                    MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                                Finally
                                End Try

                            End With

                        Else
                            'insert


                            Dim nTable = "mfg_discount"
                            Dim nCols = "customerid,mfgID,TradeDiscPercent"
                            Dim nValues = _myCustomerID.ToString & "," & mfgid.ToString & "," & txtTDiscPer.Value.ToString(System.Globalization.CultureInfo.InvariantCulture)


                            Try
                                oSQL.Run.InsertCommand(nTable, nCols, nValues, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally
                            End Try

                        End If
                    End If
                Case 4
                    'All Others

                    Dim exists = oSQL.Run.GetValue("SELECT count(customerid) FROM trade_discount WHERE customerid= " & _myCustomerID.ToString, eConnString.BussinessOrData)

                    ' Unlike the other cases, the count result here is compared without first
                    ' checking it for Nothing.
                    If exists > 0 Then
                        'update

                        Dim oUpdate As New sUpdateSQL

                        With oUpdate
                            .TABLEc = "trade_discount"
                            .SETc = oLIB.GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)

                            .WHEREc = "customerid= " & _myCustomerID.ToString

                            Try
                                oSQL.Run.UpdateCommand(.GetSql)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally
                            End Try

                        End With

                    Else
                        'insert

                        Dim nTable = "trade_discount"
                        Dim nCols = "customerid,TradeDiscPercent"
                        Dim nValues = _myCustomerID.ToString & "," & txtTDiscPer.Value.ToString(System.Globalization.CultureInfo.InvariantCulture)


                        Try
                            oSQL.Run.InsertCommand(nTable, nCols, nValues, eConnString.BussinessOrData)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                        Finally
                        End Try

                    End If

            End Select

        Catch ex As Exception
            ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the item discount percent the same way the trade chart routine does, but only for
    ''' scope 2. It writes the idiscPercent column of the same item_discount table, so a
    ''' customer-item row can hold both percents.
    ''' </summary>
    Private Sub InsertUpdateItemDiscChart()

        If LocalUsrRole.EditDiscountChart = False Then Exit Sub


        Try
            Select Case myItemDisc


                Case 1
                    'To be asked for Every itemDisc_only

                Case 2
                    'For This Customer and this Item Only

                    Dim exists = oSQL.Run.GetValue("SELECT count(customerid) FROM item_discount WHERE customerid= " & _myCustomerID.ToString & " AND itemID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)

                    If exists IsNot Nothing Then

                        If exists > 0 Then
                            'update

                            Dim oUpdate As New sUpdateSQL

                            With oUpdate
                                .TABLEc = "item_discount"
                                .SETc = oLIB.GetExpr("idiscPercent", txtIDiscPer.Text.ToString, eDataType.Numeric)


                                .WHEREc = "customerid= " & _myCustomerID.ToString & " AND itemID = " & obs1.Current("hID").ToString

                                Try
                                    oSQL.Run.UpdateCommand(.GetSql)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                    MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                                Finally
                                End Try

                            End With

                        Else
                            'insert

                            Dim nTable = "item_discount"
                            Dim nCols = "customerid,itemID,idiscPercent"
                            Dim nValues = _myCustomerID.ToString & "," & obs1.Current("hID").ToString & "," & txtIDiscPer.Value.ToString(System.Globalization.CultureInfo.InvariantCulture)


                            Try
                                oSQL.Run.InsertCommand(nTable, nCols, nValues, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally
                            End Try

                        End If
                    End If

            End Select

        Catch ex As Exception
            ShowError(ex)
        End Try


    End Sub

    ''' <summary>
    ''' Runs after each recalculation rewrites gross profit. It shows a loss in red and anything
    ''' else in yellow-green through the disabled colors, which suggests the field is displayed
    ''' read-only.
    ''' </summary>
    Private Sub txtGrossProfit_TextChanged(sender As Object, e As EventArgs) Handles txtGrossProfit.TextChanged
        Try
            If txtGrossProfit.Value < 0 Then
                txtGrossProfit.DisabledColors.BackColor = Color.Red
            Else
                txtGrossProfit.DisabledColors.BackColor = Color.YellowGreen
            End If
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub


End Class
End Namespace
