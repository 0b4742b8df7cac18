' Recalculates one item line on a billing form and offers key shortcuts that reset or replace the
' bill rate and turn a typed discount amount into a percent. The shortcuts and the Validated
' events of the line's input boxes all call koto. koto reads the current rows of obs and obs1 and
' the oOPTION1 sales settings, then rewrites the dependent boxes in a fixed order: bill amount,
' discounts, NCCD, taxable value, tax, cess, net, gross, rates and profit. Form totals are
' adjusted by removing the edited line's values from before the edit. A separate routine saves the
' trade discount percent per customer into one of three discount tables chosen by myTradeDisc.
Imports HisabSys.DataMaster
Imports HisabSys
Imports HisabGST.HisabError
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Math
Imports Newtonsoft.Json.Linq
Namespace HisabGST
Partial Public Class GaldatecBarcode
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Two letter shortcuts in the bill rate box: N strips tax and cess out of the current rate,
    ''' and W replaces the rate with the item's rate2 from PriceList. Both clear all three discounts
    ''' first, so koto recomputes the line from the new rate alone.
    ''' </summary>
    Private Sub txtBillRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBillRate.KeyDown
        Try

            If e.KeyCode = Keys.N Then
                txtMyBatch.Focus()
                txtIDiscPer.Text = 0
                txtTDiscPer.Text = 0
                TxtExtraDiscount.Text = 0
                ' The divisor uses TxtTaxPercent, which koto last copied from cboTaxPercent.
                ' Example: a rate of 118 with 18% tax and 0% cess becomes 118*100/118 = 100.
                txtBillRate.Text = (txtBillRate.Value * 100) / (100 + TxtTaxPercent.Value + txtCessPercent.Value)
                koto()
            End If


            If e.KeyCode = Keys.W Then
                ' The current obs1 row's hID keys the price list lookup. A null result, or a rate
                ' of zero or less, leaves the line untouched.
                Dim myW As Object = oSQL.Run.GetValue("SELECT rate2 FROM PriceList WHERE itemID = " & obs1.Current("hID").ToString)

                If myW IsNot Nothing Then
                    If myW > 0 Then
                        txtMyBatch.Focus()
                        txtIDiscPer.Text = 0
                        txtTDiscPer.Text = 0
                        TxtExtraDiscount.Text = 0
                        txtBillRate.Text = myW
                        koto()
                    End If
                End If
            End If


        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' With N, the number typed as an item discount is read as an amount and turned into a percent
    ''' of rate times quantity. For example, 50 on 5 units at 100 gives 50*100/500 = 10. Nothing
    ''' happens unless discount, rate and quantity are all positive, so a value already negated by
    ''' koto is not converted again.
    ''' </summary>
    Private Sub txtIDiscPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIDiscPer.KeyDown
        Try

            If e.KeyCode = Keys.N Then
                If txtIDiscPer.Value > 0 And txtBillRate.Value > 0 And txtQty.Value > 0 Then
                    txtIDiscPer.Text = ((txtIDiscPer.Value * 100) / (txtBillRate.Value * txtQty.Value))
                    ' Puts the caret after the new text before moving on to the trade discount
                    ' box.
                    txtIDiscPer.Select(Len(txtIDiscPer.Text), 0)
                    txtTDiscPer.Focus()
                End If
            End If


        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each of these inputs re-runs koto once it passes validation, so the derived boxes follow the
    ''' last edited value.
    ''' </summary>
    Private Sub txtQty_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQty.Validated, _
           txtFree.Validated, txtTdiscAmt.Validated, TxtExtraDiscount.Validated, txtTDiscPer.Validated, txtIDiscPer.Validated, _
           txtMrpAll.Validated, txtBillRate.Validated, cboTaxPercent.Validated, txtNccdPercent.Validated, txtTaxSuff.Validated, _
           txtTotQty.Validated, txtCessPercent.Validated, txtAddlCessRt.Validated
        koto()
    End Sub

    ''' <summary>
    ''' Recomputes the derived boxes of the current line. Discount percents are kept negative: a
    ''' positive entry is flipped, so each discount amount comes out negative and is simply added to
    ''' the other amounts. Nothing runs unless both obs and obs1 have rows. Any exception is shown,
    ''' and the boxes not yet reached keep their old values.
    ''' </summary>
    Private Sub koto()

        If (obs.Count > 0) And (obs1.Count > 0) Then
            Try
                ' Val reads the leading number of the combo text, so the tax percent follows the
                ' selected entry.
                TxtTaxPercent.Text = Val(cboTaxPercent.Text)
                txtTotQty.Text = txtQty.Value + txtFree.Value
                txtBillAmount.Text = txtQty.Value * txtBillRate.Value
                ' Example: a bill amount of 1000 with 10 entered becomes -10 and gives an item
                ' discount of -100.
                If txtIDiscPer.Value > 0 Then
                    txtIDiscPer.Text = txtIDiscPer.Value * -1
                    txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
                Else
                    txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
                End If

                ' With TradeDisAfterIdisSales, the trade percent applies to the bill amount
                ' already reduced by the item discount: 5% of (1000 - 100) gives -45. Otherwise 5%
                ' of 1000 gives -50.
                If oOPTION1.TradeDisAfterIdisSales = True Then
                    If txtTDiscPer.Value > 0 Then
                        txtTDiscPer.Text = txtTDiscPer.Value * -1
                        txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01
                    Else
                        txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01
                    End If
                Else
                    If txtTDiscPer.Value > 0 Then
                        txtTDiscPer.Text = txtTDiscPer.Value * -1
                        txtTdiscAmt.Text = (txtTDiscPer.Value * txtBillAmount.Value) * 0.01
                    Else
                        txtTdiscAmt.Text = (txtTDiscPer.Value * txtBillAmount.Value) * 0.01
                    End If
                End If

                ' A positive extra discount is an amount, not a percent, and is negated the same
                ' way; a negative entry is kept as typed.
                If TxtExtraDiscount.Value > 0 Then
                    TxtExtraDiscount.Text = TxtExtraDiscount.Value * -1
                ElseIf TxtExtraDiscount.Value = 0 Then
                    TxtExtraDiscount.Text = 0
                End If

                txtTotDiscAmt.Text = txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value
                ' A negative NCCD percent matches neither branch and leaves the previous NCCD
                ' amount in place.
                If txtNccdPercent.Value > 0 Then
                    txtNccdAmt.Text = (txtNccdPercent.Value * txtBillAmount.Value) * 0.01
                ElseIf txtNccdPercent.Value = 0 Then
                    txtNccdAmt.Text = 0
                End If
                ' SaleTaxType 0 taxes a value built from the bill rate, 1 taxes a value built from
                ' the MRP, and any other type leaves taxable value and tax as they were.
                ' TaxonFreeSales switches the quantity between billed units and billed plus free
                ' units. TaxAfterDiscSales adds the negative discounts into the base.
                If oOPTION1.SaleTaxType = 0 Then
                    If oOPTION1.TaxAfterDiscSales = True Then
                        ' If Tax after Discount is checked
                        If oOPTION1.TaxonFreeSales = True Then
                            ' Example: 10 units plus 2 free at 100 with a -145 total discount
                            ' gives a taxable value of 1200 - 145 = 1055 before NCCD and tax
                            ' surcharge.
                            TxtTaxableAmt.Text = ((txtTotQty.Value * txtBillRate.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value)) + txtNccdAmt.Value + txtTaxSuff.Value
                        Else
                            TxtTaxableAmt.Text = ((txtQty.Value * txtBillRate.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value)) + txtNccdAmt.Value + txtTaxSuff.Value
                        End If
                    Else
                        'If Tax Not after Discount is checked
                        If oOPTION1.TaxonFreeSales = True Then
                            TxtTaxableAmt.Text = (txtTotQty.Value * txtBillRate.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        Else
                            TxtTaxableAmt.Text = (txtQty.Value * txtBillRate.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        End If

                    End If
                    txtTaxAmt.Text = TxtTaxableAmt.Value * TxtTaxPercent.Value * 0.01
                ElseIf oOPTION1.SaleTaxType = 1 Then
                    ' The MRP is divided by the item's ConversionRatio to get a per-unit value.
                    ' When txtMrpAll is zero or less the taxable value is not recomputed, but tax
                    ' is still taken from whatever value it holds.
                    If oOPTION1.TaxAfterDiscSales = True Then
                        If txtMrpAll.Value > 0 Then
                            If oOPTION1.TaxonFreeSales = True Then
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtTotQty.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                            Else
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtQty.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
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
                    txtTaxAmt.Text = TxtTaxableAmt.Value * TxtTaxPercent.Value * 0.01
                End If

                ' Cess is a percent of the taxable value, not of the bill amount. A negative
                ' percent leaves the old cess amount.
                If txtCessPercent.Value > 0 Then
                    txtCessAmt.Text = (txtCessPercent.Value * TxtTaxableAmt.Value) * 0.01
                ElseIf txtCessPercent.Value = 0 Then
                    txtCessAmt.Text = 0
                End If
                If txtAddlCessRt.Value > 0 Then
                    ' The item's AddlCessOn column decides the additional cess basis. "Per Main
                    ' Unit" or "Per Alt Unit" charges the rate per billed unit. Any other
                    ' non-blank value charges a percent of the bill amount. A blank value leaves
                    ' the amount unchanged.
                    Dim mySatBasis As Object = oSQL.Run.GetValue("SELECT AddlCessOn FROM items WHERE hID= " & obs1.Current("hID").ToString)
                    If mySatBasis.ToString().Trim() <> "" Then
                        If mySatBasis.ToString().Trim() = "Per Main Unit" Or mySatBasis = "Per Alt Unit" Then
                            ' Per-unit charging uses billed quantity only, so free units carry no
                            ' additional cess. Example: a rate of 2 on 10 units gives 20.
                            txtAddlCessAmt.Text = txtAddlCessRt.Value * txtQty.Value
                        Else
                            txtAddlCessAmt.Text = ((txtAddlCessRt.Value * txtBillAmount.Value) * 0.01)
                        End If
                    End If
                Else
                    txtAddlCessAmt.Text = 0
                End If
                ' Net adds bill amount, tax, cess, NCCD, surcharge and additional cess, and
                ' subtracts discounts through their negative sum. Example: bill 1000, discounts
                ' -145 and tax 153.9 on a taxable 855 give 1008.9.
                txtNetAmt.Text = txtBillAmount.Value + txtTaxAmt.Value + txtTotDiscAmt.Value + txtCessAmt.Value + txtNccdAmt.Value + txtTaxSuff.Value + txtAddlCessAmt.Value
                ' Net rate spreads the net over billed plus free units and falls back to 0 when
                ' either value is not positive, which avoids dividing by zero.
                If (txtNetAmt.Value > 0) And (txtTotQty.Value > 0) Then
                    txtNetRate.Text = txtNetAmt.Value / txtTotQty.Value
                Else
                    txtNetRate.Text = 0
                End If
                ' For type 0, gross backs the taxes out of net; for type 1 the net is kept as
                ' gross.
                If oOPTION1.SaleTaxType = 0 Then
                    txtGrossAmt.Text = txtNetAmt.Value - txtTaxAmt.Value - txtCessAmt.Value - txtAddlCessAmt.Value
                ElseIf oOPTION1.SaleTaxType = 1 Then
                    txtGrossAmt.Text = txtNetAmt.Value
                End If
                ' When neither condition holds, the net trade rate keeps its previous value.
                If (oOPTION1.SaleTaxType = 0) And (txtGrossAmt.Value > 0) And (txtTotQty.Value > 0) Then
                    txtNetTradeRate.Text = txtGrossAmt.Value / txtTotQty.Value
                ElseIf (oOPTION1.SaleTaxType = 1) And (txtNetAmt.Value > 0) And (txtTotQty.Value > 0) Then
                    txtNetTradeRate.Text = txtNetAmt.Value / txtTotQty.Value
                End If

                ' Line profit compares the net trade rate with TxtPrate over all units, free ones
                ' included.
                txtGrossProfit.Text = (txtNetTradeRate.Value - TxtPrate.Value) * txtTotQty.Value
                ' Running totals add this line's new value and remove its value from before the
                ' edit, so re-editing a line does not count it twice. Example: a total of 5000
                ' with an old line profit of 200 and a new one of 250 gives 5050.
                txtTotProfit.Text = (lnTotProfit + txtGrossProfit.Value) - lnGrossProfitBeforeEdit
                txtTotNet.Text = (lnTotNetAmount + txtNetAmt.Value) - lnTotNetAmountBeforeEdit
                ' Purchase rate plus tax at the line's percent: 100 at 18% gives 118.
                TxtNetPurchaseRate.Text = CDbl(TxtPrate.Value) + CDbl(TxtPrate.Value) * TxtTaxPercent.Text * 0.01
            Catch ex As Exception
                clsCommon.ShowError(ex)
            End Try

        End If
    End Sub
    ''' <summary>
    ''' F4 opens frmItems1 modally while this form is faded to 10% opacity, then restores full
    ''' opacity and focus.
    ''' </summary>
    Private Sub txtProductName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProductName.KeyDown
        Try
            If (e.KeyCode = Keys.F4) Then
                Me.Opacity = 0.1
                Dim myLastItemScreenOption As Integer = oOPTION1.ItemScreen
                Dim R As New frmItems1
                R.ShowDialog()
                R.Dispose()
                R = Nothing
                Me.Opacity = 1
                Me.Focus()
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The itemID of the current obs row is handed over through myItemid only when it is positive;
    ''' with no rows the form opens without it. After the dialog closes, this form takes focus and
    ''' repaints.
    ''' </summary>
    Private Sub btnItem_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItem.Click
        Dim itmID As Integer = 0
        If obs.Count > 0 Then itmID = obs.Current("itemID") Else itmID = 0
        Try
            Dim R As New frmItems1
            If itmID > 0 Then R.myItemid = itmID
            R.ShowDialog()
            R.Dispose()
            R = Nothing
            Me.Focus()
            Me.Refresh()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current trade discount percent for _myCustomerID at the level chosen by
    ''' myTradeDisc: 1 writes nothing, 2 writes per item in item_discount, 3 per manufacturer in
    ''' mfg_discount, and 4 per customer in trade_discount. Each level counts matching rows and
    ''' updates when one exists, otherwise it inserts. Users whose role lacks EditDiscountChart skip
    ''' the routine entirely.
    ''' </summary>
    Private Sub InsertUpdateTradeDiscChart()
        If LocalUsrRole.EditDiscountChart = False Then Exit Sub
        Try
            ' Formatting with the invariant culture keeps a dot as the decimal separator inside
            ' the SQL text, whatever the machine's locale. The value is written with whatever sign
            ' the box holds.
            Dim myDiscText As String = Val(txtTDiscPer.Text).ToString(Globalization.CultureInfo.InvariantCulture)

            Select Case myTradeDisc
                Case 1

                Case 2
                    ' A null count writes nothing. A failed update or insert is shown with its
                    ' stack trace and not rethrown, so the caller carries on; level 3 behaves the
                    ' same.
                    Dim iCount As Object = oSQL.Run.GetValue("SELECT count(customerid) FROM item_discount WHERE customerid= " & _myCustomerID.ToString & " AND itemID = " & obs1.Current("hID").ToString)
                    If iCount IsNot Nothing Then
                        If iCount > 0 Then

                            Dim mySQL3 As New sUpdateSQL
                            With mySQL3
                                .TABLEc = "item_discount"
                                .SETc = oLIB.GetExpr("TradeDiscPercent", myDiscText, eDataType.Numeric)
                                .WHEREc = "customerid= " & _myCustomerID.ToString & " AND ItemID = " & obs1.Current("hID").ToString
                            End With

                            Try
                                oSQL.Run.UpdateCommand(mySQL3.GetSql)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally

                            End Try

                        Else
                            Dim myTABLE As String = "item_discount"
                            Dim myFIELDS As String = "customerid,itemID,TradeDiscPercent"
                            Dim myVALUES As String = _myCustomerID.ToString & "," & obs1.Current("hID").ToString & "," & myDiscText
                            Try
                                oSQL.Run.InsertCommand(myTABLE, myFIELDS, myVALUES)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally

                            End Try
                        End If

                    End If

                Case 3

                    Dim itemmfgID As Integer = 0
                    ' The row is keyed by customer and the item's mfgID instead of by the item
                    ' itself.
                    itemmfgID = oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " & obs1.Current("hID").ToString)
                    Dim iCount As Object = oSQL.Run.GetValue("SELECT count(customerid) FROM mfg_discount WHERE customerid= " & _myCustomerID.ToString & " AND mfgID = " & itemmfgID.ToString)
                    If iCount IsNot Nothing Then
                        If iCount > 0 Then

                            Dim mySQL3 As New sUpdateSQL
                            With mySQL3
                                .TABLEc = "mfg_discount"
                                .SETc = oLIB.GetExpr("TradeDiscPercent", myDiscText, eDataType.Numeric)
                                .WHEREc = "customerid= " & _myCustomerID.ToString & " AND mfgID = " & itemmfgID.ToString
                            End With

                            Try
                                oSQL.Run.UpdateCommand(mySQL3.GetSql)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally

                            End Try

                        Else
                            Dim myTABLE As String = "mfg_discount"
                            Dim myFIELDS As String = "customerid,mfgID,TradeDiscPercent"
                            Dim myVALUES As String = _myCustomerID.ToString & "," & itemmfgID.ToString & "," & myDiscText
                            Try
                                oSQL.Run.InsertCommand(myTABLE, myFIELDS, myVALUES)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally

                            End Try
                        End If

                    End If

                    Exit Select

                Case 4
                    ' Keyed by customer alone, so the update's WHERE clause has no item or
                    ' manufacturer part.
                    Dim iCount As Object = oSQL.Run.GetValue("SELECT count(customerid) FROM trade_discount WHERE customerid= " & _myCustomerID.ToString)
                    If iCount > 0 Then

                        Dim mySQL3 As New sUpdateSQL
                        With mySQL3
                            .TABLEc = "trade_discount"
                            .SETc = oLIB.GetExpr("TradeDiscPercent", myDiscText, eDataType.Numeric)
                            .WHEREc = "customerid= " & _myCustomerID.ToString & ""
                        End With
                        Try
                            oSQL.Run.UpdateCommand(mySQL3.GetSql)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                        Finally

                        End Try

                    Else
                        Dim myTABLE As String = "trade_discount"
                        Dim myFIELDS As String = "customerid,TradeDiscPercent"
                        Dim myVALUES As String = _myCustomerID.ToString & "," & myDiscText
                        Try
                            oSQL.Run.InsertCommand(myTABLE, myFIELDS, myVALUES)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                        Finally

                        End Try
                    End If

                    Exit Select

            End Select
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub


End Class
End Namespace
