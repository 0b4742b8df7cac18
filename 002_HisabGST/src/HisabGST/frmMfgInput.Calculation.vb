' Recalculates one entry line's amounts (discounts, NCCD, tax, cess, net, rates and profit)
' whenever one of the linked input fields passes validation, and saves the customer's trade
' discount percent. Koto does the calculation and runs only when both binding sources obs and obs1
' have rows. Each step reads text fields written by earlier steps, so the order of its steps
' matters. Discounts are stored as negative values so they can simply be added into totals. The
' other handlers open the item dialog or ask how an item discount applies.
' InsertUpdateTradeDiscChart writes the trade discount into one of three tables chosen by
' myTradeDisc.
Imports HisabSys
Imports HisabSys.DateProcess
Imports HisabSys.DataMaster
Imports HisabSys.MyError
Imports HisabSys.ModuleMain
Imports HisabSys.oGlobals
Imports System.Windows.Forms
Imports DevExpress.XtraEditors

Namespace HisabGST
Partial Public Class frmMfgInput
    Inherits HisabSys.oFormBase
#Region "Events"

    ''' <summary>
    ''' The discount-type dialog appears only when the item discount differs from IDiscBeforeChange.
    ''' The choice is copied into myItemDisc after the dialog closes, and focus then returns to this
    ''' form.
    ''' </summary>
    Private Sub txtIDiscPer_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIDiscPer.Validating
        Try
            If txtIDiscPer.Value <> IDiscBeforeChange Then
                Dim p As New frmChoiceItemDiscountType
                p.ShowDialog()
                p.Dispose()
                myItemDisc = p.myChoice
                Me.Focus()
            End If
        Catch ex As Exception
            ViewSingle(ex, Nothing)
        End Try
    End Sub
    Private Sub txtQty_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtQty.KeyDown
    End Sub

    Private Sub txtIDiscPer_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIDiscPer.KeyDown
        Try
            ' Pressing N treats the typed value as an amount and turns it into a percent of
            ' quantity times rate. For example, 20 typed with rate 50 and quantity 4 gives
            ' 20*100/200 = 10. The caret then moves to the end of the text and focus goes to the
            ' trade discount.
            If e.KeyCode = Keys.N Then
                If txtIDiscPer.Value > 0 And txtBillRate.Value > 0 And txtQty.Value > 0 Then
                    txtIDiscPer.Text = ((txtIDiscPer.Value * 100) / (txtBillRate.Value * txtQty.Value))
                    txtIDiscPer.Select(Len(txtIDiscPer.Text), 0)
                    txtTDiscPer.Focus()
                End If
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' All these fields share one handler, so leaving any of them recomputes the whole line.
    ''' </summary>
    Private Sub txtQty_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTaxPercent.Validated, txtTdiscAmt.Validated, TxtExtraDiscount.Validated, txtTDiscPer.Validated, txtIDiscPer.Validated, txtFree.Validated, txtQty.Validated, txtMrpAll.Validated, txtBillRate.Validated, txtTotQty.Validated, txtNccdPercent.Validated, txtTaxSuff.Validated, txtCessPercent.Validated, txtAddlCessRt.Validated
        Call Koto()
    End Sub
    Private Sub Koto()
        ' Both sources need a row because the steps below read obs1.Current for the item's hID and
        ' ConversionRatio.
        If (obs.Count > 0) And (obs1.Count > 0) Then
            Try
                ' Val reads only the leading number of the combo text, so "18%" gives 18.
                TxtTaxPercent.Text = Val(cboTaxPercent.Text)
                txtTotQty.Text = (txtQty.Value + txtFree.Value)
                txtBillAmount.Text = txtQty.Value * txtBillRate.Value
                ' A positive percent is flipped so that the discount amount comes out negative.
                ' For example, 10 on a bill of 200 becomes -10 and gives -20. A percent already
                ' entered as negative is kept as it is.
                If txtIDiscPer.Value > 0 Then
                    txtIDiscPer.Text = -1 * txtIDiscPer.Value
                    txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
                Else
                    txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
                End If
                ' When this option is set, the trade discount is taken on the bill after the item
                ' discount. For example, on a bill of 200 with item discount -20, a trade percent
                ' of 5 gives -9 rather than -10.
                Dim bDiscAfterSC = ModuleMain1.oOPTION1.TradeDisAfterIdisSales
                If (bDiscAfterSC = True) Then
                    If txtTDiscPer.Value > 0 Then
                        txtTDiscPer.Text = -1 * txtTDiscPer.Value
                        txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01
                    Else
                        txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01
                    End If
                Else
                    If txtTDiscPer.Value > 0 Then
                        txtTDiscPer.Text = -1 * txtTDiscPer.Value
                        txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value)) * 0.01
                    Else
                        txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value)) * 0.01
                    End If
                End If
                ' The extra discount is an amount, not a percent. It is forced negative in the
                ' same way, and a negative entry is left unchanged.
                If (TxtExtraDiscount.Value > 0) Then
                    TxtExtraDiscount.Text = (-1) * (TxtExtraDiscount.Value)
                Else
                    If TxtExtraDiscount.Value = 0 Then
                        TxtExtraDiscount.Text = 0
                    End If
                End If
                ' The result is a sum of three non-positive amounts, so the total discount is
                ' negative or zero.
                txtTotDiscAmt.Text = txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value

                ' NCCD is a percent of the bill amount. A negative percent matches neither branch,
                ' so the previous NCCD amount stays.
                If txtNccdPercent.Value > 0 Then
                    txtNccdAmt.Text = (txtNccdPercent.Value * txtBillAmount.Value) * 0.01
                Else
                    If txtNccdPercent.Value = 0 Then
                        txtNccdAmt.Text = 0
                    End If
                End If

                ' For tax type 0 the taxable base uses the bill rate. TaxonFreeSales decides
                ' whether free units (the total quantity) or only paid units are counted.
                ' TaxAfterDiscSales adds the negative discounts to the base. NCCD and txtTaxSuff
                ' are always added.
                If (oOPTION1.SaleTaxType = 0) Then
                    If (oOPTION1.TaxAfterDiscSales = True) Then
                        If (oOPTION1.TaxonFreeSales = True) Then
                            TxtTaxableAmt.Text = (txtTotQty.Value * txtBillRate.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        Else
                            TxtTaxableAmt.Text = (txtQty.Value * txtBillRate.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        End If
                    Else
                        If (oOPTION1.TaxonFreeSales = True) Then
                            TxtTaxableAmt.Text = (txtTotQty.Value * txtBillRate.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        Else
                            TxtTaxableAmt.Text = (txtQty.Value * txtBillRate.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        End If
                    End If

                    ' For example, a taxable amount of 171 at 18 percent gives a tax of 30.78.
                    txtTaxAmt.Text = (TxtTaxableAmt.Value * TxtTaxPercent.Value) * 0.01

                ElseIf (oOPTION1.SaleTaxType = 1) Then
                    ' Tax type 1 bases the tax on MRP divided by the item's ConversionRatio. When
                    ' MRP is zero or less, the taxable amount is not rewritten and the tax below
                    ' uses its previous value.
                    If (oOPTION1.TaxAfterDiscSales = True) Then

                        If (txtMrpAll.Value > 0) Then
                            If (oOPTION1.TaxonFreeSales = True) Then
                                ' For example, an MRP of 120 with ratio 12 and quantity 10 gives a
                                ' base of 10 * 10 = 100, before the discounts and NCCD are added.
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtTotQty.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                            Else
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtQty.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                            End If
                        End If

                    Else

                        If (txtMrpAll.Value > 0) Then
                            If (oOPTION1.TaxonFreeSales = True) Then
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtTotQty.Value)
                            Else
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtQty.Value)
                            End If
                        End If

                    End If

                    txtTaxAmt.Text = (TxtTaxableAmt.Value * TxtTaxPercent.Value) * 0.01
                End If

                ' When the item's YN1 flag is true, cess is taken on the MRP-based value of paid
                ' units only. In that case an MRP of zero leaves the cess amount unchanged. When
                ' the flag is false or no value is returned, cess is a percent of the taxable
                ' amount. A negative cess percent leaves the amount as it was.
                If txtCessPercent.Value > 0 Then
                    ' The item's hID is joined directly into the SQL text.
                    Dim oItemIsMass = oSQL.Run.GetValue("SELECT YN1 FROM ItemDetails WHERE itemID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    If oItemIsMass IsNot Nothing Then
                        If oItemIsMass = True Then
                            Dim Rtm As Decimal = 0.0
                            If txtMrpAll.Value > 0 Then
                                Rtm = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtQty.Value)
                                txtCessAmt.Text = (txtCessPercent.Value * Rtm) * 0.01
                            End If
                        Else
                            txtCessAmt.Text = (txtCessPercent.Value * TxtTaxableAmt.Value) * 0.01
                        End If
                    Else
                        txtCessAmt.Text = (txtCessPercent.Value * TxtTaxableAmt.Value) * 0.01
                    End If
                Else
                    If txtCessPercent.Value = 0 Then
                        txtCessAmt.Text = 0
                    End If
                End If
                ' AddlCessOn decides the meaning of the rate. "Per Main Unit" or "Per Alt Unit"
                ' charges the rate per paid unit, so 2 on quantity 10 gives 20. Any other text
                ' treats it as a percent of the bill amount. An empty value leaves the amount
                ' unchanged, and a rate of zero or less resets it to 0.
                If txtAddlCessRt.Value > 0 Then
                    Dim oBase = oSQL.Run.GetValue("SELECT AddlCessOn FROM items WHERE hID= " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    If oBase.ToString.Trim <> "" Then
                        If oBase.ToString.Trim = "Per Main Unit" Or oBase = "Per Alt Unit" Then
                            txtAddlCessAmt.Text = (txtAddlCessRt.Value * txtQty.Value)
                        Else
                            txtAddlCessAmt.Text = (txtAddlCessRt.Value * txtBillAmount.Value) * 0.01
                        End If
                    End If
                Else
                    txtAddlCessAmt.Text = 0
                End If
                ' Discounts are negative, so adding them lowers the net. For example, 200 + 30.78
                ' - 29 gives 201.78 before cess, NCCD and the suffix amount.
                txtNetAmt.Text = txtBillAmount.Value + txtTaxAmt.Value + txtTotDiscAmt.Value + txtCessAmt.Value + txtNccdAmt.Value + txtTaxSuff.Value
                ' The net rate spreads the net over total quantity including free units, so 220
                ' over 11 units gives 20. A zero quantity or zero net sets it to 0 to avoid
                ' dividing by zero.
                If txtNetAmt.Value <> 0 And txtTotQty.Value <> 0 Then
                    txtNetRate.Text = txtNetAmt.Value / txtTotQty.Value
                Else
                    txtNetRate.Text = 0
                End If
                If oOPTION1.SaleTaxType = 0 Then
                    ' For tax type 0 the gross amount is the net amount minus tax and cess.
                    ' For type 1 the gross equals the net.
                    txtGrossAmt.Text = txtNetAmt.Value - txtTaxAmt.Value - txtCessAmt.Value
                ElseIf oOPTION1.SaleTaxType = 1 Then
                    txtGrossAmt.Text = txtNetAmt.Value
                End If

                ' Type 0 divides the gross by total quantity, and type 1 divides the net. When the
                ' net is zero the rate is 0. Other cases, such as type 0 with a zero gross but a
                ' nonzero net, keep the previous rate.
                If (oOPTION1.SaleTaxType = 0) And (txtGrossAmt.Value <> 0) And (txtTotQty.Value <> 0) Then
                    txtNetTradeRate.Text = txtGrossAmt.Value / txtTotQty.Value
                ElseIf (oOPTION1.SaleTaxType = 1) And (txtNetAmt.Value <> 0) And (txtTotQty.Value <> 0) Then
                    txtNetTradeRate.Text = txtNetAmt.Value / txtTotQty.Value
                ElseIf (txtNetAmt.Value = 0) Then
                    txtNetTradeRate.Text = 0
                End If

                ' Profit is (net trade rate - purchase rate) * total quantity, so (20 - 15) * 11 =
                ' 55. The running totals below add this line's new values and subtract the values
                ' it had before editing, so re-editing a line is not counted twice.
                txtGrossProfit.Text = (txtNetTradeRate.Value - TxtPrate.Value) * txtTotQty.Value
                'rest of items profit
                txtTotProfit.Text = (lnTotProfit + txtGrossProfit.Value) - (lnGrossProfitBeforeEdit)
                'rest of items net amt
                txtTotNet.Text = (lnTotNetAmount + txtNetAmt.Value) - (lnTotNetAmountBeforeEdit)

                ' The purchase rate is grossed up by the tax percent text, so 100 at 18 gives 118.
                TxtNetPurchaseRate.Text = TxtPrate.Value + (TxtPrate.Value * TxtTaxPercent.Text * 0.01)

            Catch ex As Exception
                ' If any step throws, the fields after it keep their old values and the error is
                ' shown through ViewSingle.
                ViewSingle(ex, Nothing)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' F4 opens the item dialog modally. This form is dimmed to 0.1 opacity while the dialog is
    ''' open and restored afterwards.
    ''' </summary>
    Private Sub txtProductName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProductName.KeyDown
        Try

            If e.KeyCode = Keys.F4 Then
                Me.Opacity = 0.1
                Dim myscreen As Integer = ModuleMain1.oOPTION1.ItemScreen
                Dim C As New frmItems1
                C.ShowDialog()
                C.Dispose()
                C = Nothing
                Me.Opacity = 1
                Me.Focus()
            End If
        Catch ex As Exception
            ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The dialog opens on the current row's itemID when it is positive. With an empty source or a
    ''' zero id, it opens with no item set.
    ''' </summary>
    Private Sub btnItem_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnItem.Click
        'First let us get the current itemobs in a variable
        Dim myItemid As Integer = 0
        If obs.Count > 0 Then
            myItemid = obs.Current("itemID")
        Else
            myItemid = 0
        End If
        Try
            Dim citemLookup As New frmItems1
            If myItemid > 0 Then citemLookup.myItemid = myItemid
            citemLookup.ShowDialog()
            citemLookup.Dispose()
            citemLookup = Nothing
            Me.Focus()
            Me.Refresh()
        Catch ex As Exception
            ViewSingle(ex, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' This method does nothing unless the user's role allows editing the discount chart.
    ''' myTradeDisc 1 changes nothing. 2 keys the discount by customer and item, 3 by customer and
    ''' the item's manufacturer, and 4 by customer alone. Each case counts matching rows, then
    ''' updates them if any exist or inserts a new row. The saved value is txtTDiscPer's text, which
    ''' Koto may already have made negative.
    ''' </summary>
    Private Sub InsertUpdateTradeDiscChart()
        If LocalUsrRole.EditDiscountChart = False Then Exit Sub
        Try


            Select Case myTradeDisc
                Case Is = 1
                Case Is = 2
                    'Update Trade Discount chart
                    Dim oRetVal = oSQL.Run.GetValue("SELECT count(customerid) FROM item_discount WHERE customerid= " & _myCustomerID.ToString & " AND itemID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    ' A missing count result skips both the update and the insert.
                    If oRetVal IsNot Nothing Then
                        If oRetVal > 0 Then 'person found in trade_discount
                            Dim usql As New sUpdateSQL
                            usql.TABLEc = "item_discount"
                            usql.SETc = oLIB.GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)
                            usql.WHEREc = "customerid= " & _myCustomerID.ToString & " AND ItemID = " & obs1.Current("hID").ToString
                            Try
                                ' A failed update is reported in two message boxes and the method
                                ' carries on without rethrowing.
                                oSQL.Run.UpdateCommand(usql.GetSql)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
                            Finally

                            End Try
                        Else
                            Dim Tbl As String = "item_discount"
                            Dim Flds As String = "customerid,itemID,TradeDiscPercent"
                            ' The values are joined as raw text, so the discount text must already
                            ' be numeric.
                            Dim Vals As String = _myCustomerID.ToString & "," & obs1.Current("hID").ToString & "," & txtTDiscPer.Text.ToString
                            'Insert Trade Discount for the customer and the itemid
                            Try
                                oSQL.Run.InsertCommand(Tbl, Flds, Vals, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
                            Finally

                            End Try
                        End If
                    End If


                Case Is = 3
                    'Update Trade Discount chart
                    Dim myMfgID As Integer = 0
                    ' The manufacturer comes from the current item's Items row, and its id then
                    ' keys the mfg_discount lookup and write.
                    myMfgID = oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    Dim oRetVal = oSQL.Run.GetValue("SELECT count(customerid) FROM mfg_discount WHERE customerid= " & _myCustomerID.ToString & " AND mfgID = " & myMfgID.ToString, eConnString.BussinessOrData)
                    If oRetVal IsNot Nothing Then
                        If oRetVal > 0 Then 'person found in trade_discount
                            Dim usql As New sUpdateSQL
                            usql.TABLEc = "mfg_discount"
                            usql.SETc = oLIB.GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)
                            usql.WHEREc = "customerid= " & _myCustomerID.ToString & " AND mfgID = " & myMfgID.ToString
                            Try
                                oSQL.Run.UpdateCommand(usql.GetSql)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
                            Finally

                            End Try
                        Else
                            Dim Tbl As String = "mfg_discount"
                            Dim Flds As String = "customerid,mfgID,TradeDiscPercent"
                            Dim Vals As String = _myCustomerID.ToString & "," & myMfgID.ToString & "," & txtTDiscPer.Text.ToString
                            'Insert Trade Discount for the customer and the manufacturer
                            Try
                                oSQL.Run.InsertCommand(Tbl, Flds, Vals, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
                            Finally

                            End Try
                        End If
                    End If
                Case Is = 4
                    'Update Trade Discount chart
                    Dim oRetVal = oSQL.Run.GetValue("SELECT count(customerid) FROM trade_discount WHERE customerid= " & _myCustomerID.ToString, eConnString.BussinessOrData)
                    ' This case compares the count directly, so it depends on the query always
                    ' returning a value.
                    If oRetVal > 0 Then 'person found in trade_discount
                        Dim usql As New sUpdateSQL
                        usql.TABLEc = "trade_discount"
                        usql.SETc = oLIB.GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)
                        usql.WHEREc = "customerid= " & _myCustomerID.ToString
                        Try
                            oSQL.Run.UpdateCommand(usql.GetSql)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
                        Finally

                        End Try
                    Else
                        Dim Tbl As String = "trade_discount"
                        Dim Flds As String = "customerid,TradeDiscPercent"
                        Dim Vals As String = _myCustomerID.ToString & "," & txtTDiscPer.Text.ToString
                        'Insert Trade Discount for the customer
                        Try
                            oSQL.Run.InsertCommand(Tbl, Flds, Vals, eConnString.BussinessOrData)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
                        Finally

                        End Try
                    End If
            End Select
        Catch ex As Exception
            ' Any failure outside the inner write handlers, such as a failed lookup, ends the
            ' method and is shown through ViewSingle.
            ViewSingle(ex, Nothing)
        End Try
    End Sub
#End Region
End Class
End Namespace
