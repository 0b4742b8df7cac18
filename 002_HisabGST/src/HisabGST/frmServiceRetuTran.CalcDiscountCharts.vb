' Computes a service return line's quantities, discounts, taxable amount, tax, net amount and
' per-unit rates from the form's fields, and saves a customer's discount values into discount
' tables. Discount percent fields are forced negative, so every discount amount is negative and
' adding it lowers the totals. When the trade or item discount field loses focus after a change, a
' dialog asks where the value should be stored. The choice goes into myTradeDisc or myItemDisc,
' and the two chart-saving methods read it later. The calculation and the saving both read the
' current row of obs1 for the conversion ratio and the item id.
Imports DevExpress.XtraExport.Helpers
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabGST.HisabError

Namespace HisabGST
Partial Public Class frmServiceRetuTran
    Inherits oFormBase

    ''' <summary>
    ''' Recalculates each derived amount of the current line from the entered quantity, free
    ''' quantity, rates and percents. Results are written into the text fields in order, so later
    ''' steps read earlier results back through .Value. Nothing happens unless obs and obs1 both
    ''' have rows. An exception is shown, and the fields written before it keep their new values.
    ''' </summary>
    Private Sub koto()
        If obs.Count > 0 And obs1.Count > 0 Then
            ' Kept in a field so the net rate and the purchase rate below can divide by quantity
            ' in base units.
            lnConversionRatio = obs1.Current("ConversionRatio")
            Try
                ' Val takes the leading number of the combo text, so text such as 18% gives 18,
                ' and text that does not start with a number gives 0.
                Me.TxtTaxPercent.Text = Val(Me.cboTaxPercent.Text)
                ' Free quantity counts in the total quantity but not in the bill amount on the
                ' next line: qty 10, free 2 and rate 50 give a total of 12 and a bill of 500.
                Me.txtTotQty.Text = (txtQty.Value + txtFree.Value)
                Me.txtBillAmount.Text = txtQty.Value * txtBillRate.Value
                ' A positive percent is flipped to negative and written back, so the discount
                ' amount comes out negative: 10 becomes -10 and on a bill of 500 gives -50. A
                ' percent that is already negative is kept and used as it is.
                If txtIDiscPer.Value > 0 Then
                    Me.txtIDiscPer.Text = (-1) * txtIDiscPer.Value
                    Me.txtIDiscAmt.Text = ((txtIDiscPer.Value * txtBillAmount.Value) * 0.01)
                Else
                    Me.txtIDiscAmt.Text = ((txtIDiscPer.Value * txtBillAmount.Value) * 0.01)
                End If
                ' The option picks the trade discount base. After item discount, the base is the
                ' bill plus the negative item discount, so 5% on 500 with a -50 item discount
                ' gives -22.5. Otherwise 5% of 500 gives -25.
                If oOPTION1.TradeDisAfterIdisSales = True Then
                    If txtTDiscPer.Value > 0 Then
                        Me.txtTDiscPer.Text = (-1) * txtTDiscPer.Value
                        Me.txtTdiscAmt.Text = ((txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01)
                    Else
                        Me.txtTdiscAmt.Text = ((txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01)
                    End If

                Else
                    If txtTDiscPer.Value > 0 Then
                        Me.txtTDiscPer.Text = (-1) * txtTDiscPer.Value
                        Me.txtTdiscAmt.Text = ((txtTDiscPer.Value * txtBillAmount.Value) * 0.01)
                    Else
                        Me.txtTdiscAmt.Text = ((txtTDiscPer.Value * txtBillAmount.Value) * 0.01)
                    End If

                End If
                ' Extra discount is an amount, not a percent. It is made negative like the others,
                ' and zero is written back as 0. A negative value is left as entered.
                If TxtExtraDiscount.Value > 0 Then
                    TxtExtraDiscount.Text = (-1) * TxtExtraDiscount.Value
                ElseIf TxtExtraDiscount.Value = 0 Then
                    TxtExtraDiscount.Text = 0
                End If
                ' Sum of three amounts that are each negative or zero, so the total discount
                ' lowers the net amount when it is added below.
                Me.txtTotDiscAmt.Text = (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value)
                ' The Nccd and cess amounts are percents of the bill amount, not of the discounted
                ' amount. A negative percent matches neither branch and leaves the previous amount
                ' in place.
                If txtNccdPercent.Value > 0 Then
                    Me.txtNccdAmt.Text = ((txtNccdPercent.Value * txtBillAmount.Value) * 0.01)
                ElseIf txtNccdPercent.Value = 0 Then
                    Me.txtNccdAmt.Text = 0
                End If
                If txtCessPercent.Value > 0 Then
                    Me.txtCessAmt.Text = ((txtCessPercent.Value * txtBillAmount.Value) * 0.01)
                ElseIf txtCessPercent.Value = 0 Then
                    Me.txtCessAmt.Text = 0
                End If
                ' Tax type 0 builds the taxable amount from the bill rate. Tax on free goods uses
                ' total quantity instead of billed quantity, and tax after discount adds the
                ' negative discount amounts. The Nccd and txtTaxSuff amounts are added in every
                ' branch. Example: 12 units at 50 is 600, and with discounts of -72.5 the taxable
                ' amount is 527.5 plus those extras. For a tax type other than 0 or 1, the taxable
                ' amount and tax keep their values.
                If oOPTION1.SaleTaxType = 0 Then
                    If oOPTION1.TaxAfterDiscSales = True Then
                        If oOPTION1.TaxonFreeSales = True Then
                            Me.TxtTaxableAmt.Text = (txtTotQty.Value * txtBillRate.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        Else
                            Me.TxtTaxableAmt.Text = (txtQty.Value * txtBillRate.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        End If

                    Else
                        If oOPTION1.TaxonFreeSales = True Then
                            Me.TxtTaxableAmt.Text = (txtTotQty.Value * txtBillRate.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        Else
                            Me.TxtTaxableAmt.Text = (txtQty.Value * txtBillRate.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        End If
                    End If
                    ' Tax is the taxable amount times the percent over 100: 527.5 at 18 gives
                    ' 94.95.
                    Me.txtTaxAmt.Text = ((TxtTaxableAmt.Value * TxtTaxPercent.Value) * 0.01)
                ElseIf oOPTION1.SaleTaxType = 1 Then
                    ' For this tax type the taxable amount is taken from the MRP per base unit. With
                    ' no MRP it is not recalculated, and tax uses the amount the field already holds.
                    If oOPTION1.TaxAfterDiscSales = True Then
                        ' MRP is divided by the row's conversion ratio to get a price per base
                        ' unit, then multiplied by the chosen quantity: MRP 120 with ratio 12 and
                        ' quantity 10 gives 100.
                        If txtMrpAll.Value > 0 Then
                            If oOPTION1.TaxonFreeSales = True Then
                                Me.TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtTotQty.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                            Else
                                Me.TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtQty.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                            End If
                        End If
                    Else
                        ' Without tax after discount, only the MRP-based value is used, and no
                        ' discounts, Nccd or txtTaxSuff amounts are added.
                        If txtMrpAll.Value > 0 Then
                            If oOPTION1.TaxonFreeSales = True Then
                                Me.TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtTotQty.Value)
                            Else
                                Me.TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtQty.Value)
                            End If
                        End If
                    End If
                    Me.txtTaxAmt.Text = ((TxtTaxableAmt.Value * TxtTaxPercent.Value) * 0.01)
                End If
                ' Discount amounts are negative, so adding them subtracts: a bill of 500, tax of
                ' 90 and discounts of -72.5, with no other amounts, give 517.5.
                Me.txtNetAmt.Text = txtBillAmount.Value + txtTaxAmt.Value + txtTotDiscAmt.Value + txtCessAmt.Value + txtNccdAmt.Value + txtTaxSuff.Value
                ' The positive test keeps a zero total quantity out of the division. The rate is
                ' per base unit: 517.5 over 12 units at ratio 12 gives about 3.59.
                If txtNetAmt.Value > 0 And txtTotQty.Value > 0 Then
                    Me.txtNetRate.Text = txtNetAmt.Value / (txtTotQty.Value * lnConversionRatio)
                Else
                    Me.txtNetRate.Text = 0
                End If
                ' Type 0 gross takes tax and cess out of the net amount, while type 1 uses the net
                ' amount as gross. For other tax types the gross amount keeps its previous value.
                If oOPTION1.SaleTaxType = 0 Then
                    Me.txtGrossAmt.Text = txtNetAmt.Value - txtTaxAmt.Value - txtCessAmt.Value
                ElseIf oOPTION1.SaleTaxType = 1 Then
                    Me.txtGrossAmt.Text = txtNetAmt.Value
                End If
                ' These two rates are only updated when the amount and quantity are positive.
                ' Otherwise the net trade rate is reset to zero, like the net rate, and the
                ' purchase rate keeps its earlier value.
                If oOPTION1.SaleTaxType = 0 And txtGrossAmt.Value > 0 And txtTotQty.Value > 0 Then
                    ' Per entered unit, without the conversion ratio, unlike the purchase rate
                    ' below, which also divides by the ratio.
                    Me.txtNetTradeRate.Text = txtGrossAmt.Value / txtTotQty.Value
                ElseIf oOPTION1.SaleTaxType = 1 And txtNetAmt.Value > 0 And txtTotQty.Value > 0 Then
                    Me.txtNetTradeRate.Text = txtNetAmt.Value / txtTotQty.Value
                Else
                    Me.txtNetTradeRate.Text = 0
                End If
                If oOPTION1.SaleTaxType = 0 And txtGrossAmt.Value > 0 And txtTotQty.Value > 0 Then
                    Me.txtPrate.Text = txtGrossAmt.Value / (txtTotQty.Value * lnConversionRatio)
                ElseIf oOPTION1.SaleTaxType = 1 And txtNetAmt.Value > 0 And txtTotQty.Value > 0 Then
                    txtPrate.Text = txtNetAmt.Value / (txtTotQty.Value * lnConversionRatio)
                End If
                ' Rate type 1 takes the trade rate from the bill rate and type 2 from MRP, both
                ' per base unit by dividing by the row's ratio, so a bill rate of 60 at ratio 12
                ' gives 5. Other rate types leave the trade rate unchanged.
                If oOPTION1.SaleRateType = 1 Then
                    txtTradeRate.Text = txtBillRate.Value / obs1.Current("ConversionRatio")
                ElseIf oOPTION1.SaleRateType = 2 Then
                    txtTradeRate.Text = txtMrpAll.Value / obs1.Current("ConversionRatio")
                Else
                End If

            Catch ex As Exception
                clsCommon.ShowError(ex)
            End Try
        End If


    End Sub
    ''' <summary>
    ''' Opens the item form modally and disposes of it. No value is read back, so nothing on this
    ''' form changes here.
    ''' </summary>
    Private Sub btnItem_Click1(sender As Object, e As EventArgs) Handles btnItem.Click

        Try
            Dim frm As New frmItems1


            frm.ShowDialog()

            frm.Dispose()
            frm = Nothing

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Records the trade discount percent on entry so that Validating can tell whether the user
    ''' changed it.
    ''' </summary>
    Private Sub txtTDiscPer_GotFocus(sender As Object, e As EventArgs) Handles txtTDiscPer.GotFocus
        Try
            TradeDiscBeforeChange = txtTDiscPer.Value
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only a changed value opens the choice dialog. The choice is kept in myTradeDisc, which
    ''' InsertUpdateTradeDiscChart reads to decide which table, if any, gets the percent. Validation
    ''' is not cancelled here.
    ''' </summary>
    Private Sub txtTDiscPer_Validating(sender As Object, e As CancelEventArgs) Handles txtTDiscPer.Validating
        Try
            If txtTDiscPer.Value = TradeDiscBeforeChange Then
            Else
                Dim frm As New frmChoiceDiscountType
                frm.ShowDialog()
                frm.Dispose()
                myTradeDisc = frm.myChoice
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the item discount: the value on entry is kept for comparison in Validating.
    ''' </summary>
    Private Sub txtIDiscPer_GotFocus(sender As Object, e As EventArgs) Handles txtIDiscPer.GotFocus
        Try
            IDiscBeforeChange = txtIDiscPer.Value

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' A changed item discount asks for a choice, kept in myItemDisc and read by
    ''' InsertUpdateItemDiscChart. With plain EventArgs, this handler has no way to cancel
    ''' validation.
    ''' </summary>
    Private Sub txtIDiscPer_Validating(sender As Object, e As EventArgs) Handles txtIDiscPer.Validating
        Try
            If txtIDiscPer.Value = IDiscBeforeChange Then
            Else
                Dim frm As New frmChoiceItemDiscountType
                frm.ShowDialog()
                frm.Dispose()
                myItemDisc = frm.myChoice
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Saves the trade discount percent for the current customer at the level chosen in
    ''' myTradeDisc: 2 for this item, 3 for the item's manufacturer id, 4 for every item of the
    ''' customer. 1 and any other value save nothing. Each case counts matching rows, then updates
    ''' when one exists and inserts otherwise, so repeated saves for the same key do not add more
    ''' rows.
    ''' </summary>
    Private Sub InsertUpdateTradeDiscChart()
        Try
            Select Case myTradeDisc
                Case 1
                Case 2
                    'Get any Custom discount for this item of that Customer
                    Dim obj As Object = oSQL.Run.GetValue("SELECT count(Customerid) FROM item_discount WHERE Customerid= " & _myCustomerID.ToString & " AND ItemID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)

                    ' A Nothing result writes nothing. Otherwise the count decides between update
                    ' and insert.
                    If obj IsNot Nothing Then
                        ' record exists for this item.
                        If (obj > 0) Then
                            Dim qq As New sUpdateSQL
                            qq.TABLEc = "item_discount"
                            ' The field text is stored as shown, so if the calculation has already
                            ' flipped a positive entry, the negative value, such as -5, is saved.
                            qq.SETc = oLIB.GetExpr("ReturnTradeDiscPercent", Me.txtTDiscPer.Text.ToString, eDataType.Numeric)
                            qq.WHEREc = "Customerid= " & _myCustomerID.ToString & " AND ItemID = " & obs1.Current("hID").ToString
                            ' A failed write is shown with its message and stack trace, and the
                            ' method then goes on without saving.
                            Try
                                oSQL.Run.UpdateCommand(qq.GetSql)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally

                            End Try
                        Else
                            'Insert new record.
                            Dim table_name As String = "item_discount"
                            Dim fields As String = "Customerid,itemID,ReturnTradeDiscPercent"
                            ' The values are joined into a comma list matching the three fields in
                            ' order: customer id, item id, percent.
                            Dim values As String = _myCustomerID.ToString & "," & obs1.Current("hID").ToString & "," & Me.txtTDiscPer.Text.ToString
                            Try
                                oSQL.Run.InsertCommand(table_name, fields, values, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally

                            End Try
                        End If
                    End If
                Case 3
                    Dim myMFG As Integer = 0
                    'Get any Custom discount for this MFG
                    myMFG = oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE ItemID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    Dim obj As Object = oSQL.Run.GetValue("SELECT count(customerid) FROM mfg_discount WHERE customerid= " & _myCustomerID.ToString & " AND mfgID = " & myMFG.ToString, eConnString.BussinessOrData)

                    If obj IsNot Nothing Then
                        ' record exists for this item.
                        If (obj > 0) Then
                            'update discount
                            Dim qq As New sUpdateSQL
                            qq.TABLEc = "mfg_discount"
                            qq.SETc = oLIB.GetExpr("ReturnDiscPercent", Me.txtTDiscPer.Text.ToString, eDataType.Numeric)
                            qq.WHEREc = "customerid= " & _myCustomerID.ToString & " AND mfgID = " & myMFG.ToString
                            Try
                                oSQL.Run.UpdateCommand(qq.GetSql)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally

                            End Try
                        Else
                            'Insert new record.
                            Dim table_name As String = "mfg_discount"
                            Dim fields As String = "Customerid,mfgID,ReturnDiscPercent"
                            Dim values As String = _myCustomerID.ToString & "," & myMFG.ToString & "," & Me.txtTDiscPer.Text.ToString
                            Try
                                oSQL.Run.InsertCommand(table_name, fields, values, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally

                            End Try
                        End If
                    End If
                Case 4
                    ' The customer-wide discount has no item or manufacturer key, so the count and
                    ' the update match on customer id only.
                    Dim alldisc As Integer = oSQL.Run.GetCount("trade_discount", "Customerid", eConnString.BussinessOrData, "Customerid=" & _myCustomerID.ToString)
                    If (alldisc > 0) Then
                        'update discount
                        Dim qq As New sUpdateSQL
                        qq.TABLEc = "trade_discount"
                        qq.SETc = oLIB.GetExpr("ReturnDiscPercent", Me.txtTDiscPer.Text.ToString, eDataType.Numeric)
                        qq.WHEREc = "customerid= " & _myCustomerID.ToString
                        Try
                            oSQL.Run.UpdateCommand(qq.GetSql)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                        Finally

                        End Try
                    Else
                        'Insert new record.
                        Dim table_name As String = "trade_discount"
                        Dim fields As String = "Customerid,ReturnDiscPercent"
                        Dim values As String = _myCustomerID.ToString & "," & Me.txtTDiscPer.Text.ToString
                        Try
                            oSQL.Run.InsertCommand(table_name, fields, values, eConnString.BussinessOrData)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                        Finally

                        End Try
                    End If
            End Select
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Handles two separate choices in turn: myItemDisc case 2 saves the item discount percent, and
    ''' myED case 2 saves the txtTaxSuff amount. Both go to the item_discount row of this customer
    ''' and item. When both apply to a pair with no row yet, the first inserts the row and the
    ''' second finds it and updates it, so the pair ends with one row holding both values.
    ''' </summary>
    Private Sub InsertUpdateItemDiscChart()
        Try
            Select Case myItemDisc
                Case 1
                Case 2
                    'Get any Custom discount for this item of that Customer
                    Dim obj As Object = oSQL.Run.GetValue("SELECT count(Customerid) FROM item_discount WHERE Customerid= " & _myCustomerID.ToString & " AND ItemID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)

                    If obj IsNot Nothing Then
                        ' record exists for this item.
                        If (obj > 0) Then
                            'update discount
                            Dim qq As New sUpdateSQL
                            qq.TABLEc = "item_discount"
                            qq.SETc = oLIB.GetExpr("ReturnIdiscPercent", Me.txtIDiscPer.Text.ToString, eDataType.Numeric)
                            qq.WHEREc = "customerid= " & _myCustomerID.ToString & " AND ItemID = " & obs1.Current("hID").ToString
                            Try
                                oSQL.Run.UpdateCommand(qq.GetSql)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally

                            End Try
                        Else
                            'Insert new record.
                            Dim table_name As String = "item_discount"
                            Dim fields As String = "Customerid,itemID,ReturnIdiscPercent"
                            Dim values As String = _myCustomerID.ToString & "," & obs1.Current("hID").ToString & "," & Me.txtIDiscPer.Text.ToString
                            Try
                                oSQL.Run.InsertCommand(table_name, fields, values, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally

                            End Try
                        End If
                    End If
            End Select
            Select Case myED
                Case 1
                Case 2
                    'Get any Custom discount for this item of that Customer
                    Dim obj As Object = oSQL.Run.GetValue("SELECT count(Customerid) FROM item_discount WHERE Customerid= " & _myCustomerID.ToString & " AND ItemID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)

                    If obj IsNot Nothing Then
                        ' record exists for this item.
                        If (obj > 0) Then
                            'update discount
                            Dim qq As New sUpdateSQL
                            qq.TABLEc = "item_discount"
                            ' The EDamt column takes the txtTaxSuff amount, the same amount the
                            ' calculation adds to the taxable and net amounts.
                            qq.SETc = oLIB.GetExpr("EDamt", Me.txtTaxSuff.Text.ToString, eDataType.Numeric)
                            qq.WHEREc = "customerid= " & _myCustomerID.ToString & " AND ItemID = " & obs1.Current("hID").ToString
                            Try
                                oSQL.Run.UpdateCommand(qq.GetSql)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally

                            End Try
                        Else
                            'Insert new record.
                            Dim table_name As String = "item_discount"
                            Dim fields As String = "customerid,itemID,EDamt"
                            Dim values As String = _myCustomerID.ToString & "," & obs1.Current("hID").ToString & "," & Me.txtTaxSuff.Text.ToString
                            Try
                                oSQL.Run.InsertCommand(table_name, fields, values, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally

                            End Try
                        End If
                    End If

            End Select
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' After a cancel, Esc is mapped again to btnExit through CancelButton, oAEM1's own Esc
    ''' handling is turned on, and focus moves to btnAdd.
    ''' </summary>
    Private Sub oAEM1_AfterReadyDataOnCancel() Handles oAEM1.AfterReadyDataOnCancel

        Try
            Me.CancelButton = btnExit
            oAEM1.CancelByEsc = True
            btnAdd.Select()

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the service list modally and returns the choice made there, reading it after Close and
    ''' before Dispose. On an exception the error is shown, and the function returns 0 unless the
    ''' choice was already assigned.
    ''' </summary>
    Private Function ShowItemList() As Integer

        Try
            Dim frm As New frmServiceList

            frm.ShowDialog()
            frm.Close()
            ShowItemList = frm.myChoice
            frm.Dispose()

        Catch ex As Exception
            clsCommon.ShowError(ex)
            Exit Function

        End Try
    End Function
End Class
End Namespace
