' Recalculates a sales-return line's amounts, discounts, taxes and per-unit rates from the entry
' controls, and records a customer's return discount percent. koto reads the current rows of obs
' and obs1 and the ModuleMain1.oOPTION1 settings, and writes each derived value back into a text
' box; later steps read boxes filled by earlier ones, so the order of its steps matters. The focus
' and validating handlers remember a discount percent when the box is entered. When the percent
' has changed, they ask through a dialog which kind of discount it is and store the answer in
' myTradeDisc or myItemDisc. InsertUpdateTradeDiscChart then uses myTradeDisc to pick the discount
' table to update or insert into.
Imports HisabSys
Imports HisabSys.oOption1
Imports System.ComponentModel
Imports HisabGST.HisabError.clsCommon
Imports HisabGST.CRI
Imports Newtonsoft.Json
Imports System.Security.Cryptography.X509Certificates
Imports Newtonsoft.Json.Linq




Namespace HisabGST
Partial Public Class frmSalesRetuTranWholesale
    Inherits HisabSys.oFormBase


    ''' <summary>
    ''' Recalculates only when both obs and obs1 have rows, and any exception is shown through
    ''' ShowError, leaving the boxes filled so far as they are. Example with ConversionRatio 1,
    ''' SaleTaxType 0, tax after discount and no tax on free: quantity 10, free 2, rate 100, item
    ''' discount 5, trade discount 2 before item discount and tax 12 give bill 1000, discounts -50
    ''' and -20, taxable 930, tax 111.6, net 1041.6, net rate 86.8 and gross 930.
    ''' </summary>
    Private Sub koto()
        If obs.Count > 0 And obs1.Count > 0 Then
            ' Cached for the per-base-unit rates near the end; the tax and trade-rate steps read
            ' ConversionRatio from obs1 again directly.
            lnConversionRatio = obs1.Current("ConversionRatio")
            Try

                ' Val takes only the leading numeric part of the combo text and gives 0 when there
                ' is none.
                TxtTaxPercent.Text = Val(cboTaxPercent.Text)

                ' Free quantity counts toward the total quantity but not toward the bill amount,
                ' which uses paid quantity only.
                txtTotQty.Text = txtQty.Value + txtFree.Value
                txtBillAmount.Text = txtQty.Value * txtBillRate.Value

                ' Discount percents are kept negative: a positive entry is flipped, so the amount
                ' comes out negative and is added, not subtracted, in the totals below; 5 percent
                ' on 1000 becomes -5 and gives -50.
                If txtIDiscPer.Value > 0 Then
                    txtIDiscPer.Text = -1 * txtIDiscPer.Value
                    txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
                Else
                    txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
                End If


                ' With TradeDisAfterIdisSales the trade discount is taken on the bill amount
                ' already reduced by the negative item discount: 2 percent on 1000 - 50 = 950
                ' gives -19, against -20 on the plain bill amount in the other branch.
                If ModuleMain1.oOPTION1.TradeDisAfterIdisSales Then

                    If txtTDiscPer.Value > 0 Then
                        txtTDiscPer.Text = -1 * txtTDiscPer.Value
                        txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01


                    Else
                        txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01

                    End If
                Else
                    If txtTDiscPer.Value > 0 Then
                        txtTDiscPer.Text = -1 * txtTDiscPer.Value
                        txtTdiscAmt.Text = (txtTDiscPer.Value * txtBillAmount.Value) * 0.01
                    Else
                        txtTdiscAmt.Text = (txtTDiscPer.Value * txtBillAmount.Value) * 0.01

                    End If
                End If


                ' Extra discount is an amount, not a percent; it is also forced negative, and a
                ' negative entry is kept as entered.
                If TxtExtraDiscount.Value > 0 Then
                    TxtExtraDiscount.Text = -1 * TxtExtraDiscount.Value
                ElseIf TxtExtraDiscount.Value = 0 Then
                    TxtExtraDiscount.Text = 0

                End If

                ' All three parts are zero or negative here, so the total discount is too.
                txtTotDiscAmt.Text = txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value

                ' NCCD and cess are charged on the undiscounted bill amount; a negative percent
                ' matches neither branch and leaves the earlier amount in place.
                If txtNccdPercent.Value > 0 Then
                    txtNccdAmt.Text = (txtNccdPercent.Value * txtBillAmount.Value) * 0.01
                ElseIf txtNccdPercent.Value = 0 Then
                    txtNccdAmt.Text = 0
                End If


                If txtCessPercent.Value > 0 Then
                    txtCessAmt.Text = (txtCessPercent.Value * txtBillAmount.Value) * 0.01
                ElseIf txtCessPercent.Value = 0 Then
                    txtCessAmt.Text = 0
                End If

                ' SaleTaxType 0 taxes the billed rate: TaxonFreeSales picks total over paid
                ' quantity, TaxAfterDiscSales adds the negative discounts, and NCCD and txtTaxSuff
                ' are added in every case; with 2 free and tax on free the base is 12 x 100 = 1200
                ' instead of 1000. Any SaleTaxType other than 0 or 1 leaves the taxable and tax
                ' amounts unchanged.
                If ModuleMain1.oOPTION1.SaleTaxType = 0 Then
                    If ModuleMain1.oOPTION1.TaxAfterDiscSales Then
                        If ModuleMain1.oOPTION1.TaxonFreeSales Then
                            TxtTaxableAmt.Text = (txtTotQty.Value * txtBillRate.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        Else
                            TxtTaxableAmt.Text = (txtQty.Value * txtBillRate.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        End If
                    Else
                        If ModuleMain1.oOPTION1.TaxonFreeSales Then
                            TxtTaxableAmt.Text = (txtTotQty.Value * txtBillRate.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        Else
                            TxtTaxableAmt.Text = (txtQty.Value * txtBillRate.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        End If
                    End If
                    txtTaxAmt.Text = (TxtTaxableAmt.Value * TxtTaxPercent.Value) * 0.01
                ElseIf ModuleMain1.oOPTION1.SaleTaxType = 1 Then
                    If ModuleMain1.oOPTION1.TaxAfterDiscSales Then
                        If txtMrpAll.Value > 0 Then
                            If ModuleMain1.oOPTION1.TaxonFreeSales Then
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtTotQty.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                            Else
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtQty.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                            End If
                        End If
                    Else
                        If txtMrpAll.Value > 0 Then
                            If ModuleMain1.oOPTION1.TaxonFreeSales Then
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtTotQty.Value)
                            Else
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtQty.Value)
                            End If
                        End If
                    End If
                    txtTaxAmt.Text = (TxtTaxableAmt.Value * TxtTaxPercent.Value) * 0.01

                End If

                ' Discounts enter with their negative sign, so adding them reduces the net; the
                ' tax is added under both tax types.
                txtNetAmt.Text = txtBillAmount.Value + txtTaxAmt.Value + txtTotDiscAmt.Value + txtCessAmt.Value + txtNccdAmt.Value + txtTaxSuff.Value

                ' The net rate is per base unit, because total quantity is multiplied by
                ' ConversionRatio: 1041.6 / (12 x 1) = 86.8.
                If txtNetAmt.Value > 0 And txtTotQty.Value > 0 Then
                    txtNetRate.Text = txtNetAmt.Value / (txtTotQty.Value * lnConversionRatio)
                Else
                    txtNetRate.Text = 0
                End If


                ' For SaleTaxType 0, gross takes the tax and cess back out of the net; for type 1
                ' it equals the net; any other type leaves it unchanged.
                If ModuleMain1.oOPTION1.SaleTaxType = 0 Then
                    txtGrossAmt.Text = txtNetAmt.Value - txtTaxAmt.Value - txtCessAmt.Value
                ElseIf ModuleMain1.oOPTION1.SaleTaxType = 1 Then
                    txtGrossAmt.Text = txtNetAmt.Value
                End If


                If ModuleMain1.oOPTION1.SaleTaxType = 0 And txtGrossAmt.Value > 0 And txtTotQty.Value > 0 Then
                    ' The net trade rate is per entered unit, not divided by ConversionRatio.
                    ' Example: 850 / 12 is about 70.83. If the amount or quantity is not positive,
                    ' it is reset to zero, like the net rate.
                    txtNetTradeRate.Text = txtGrossAmt.Value / txtTotQty.Value
                ElseIf ModuleMain1.oOPTION1.SaleTaxType = 1 And txtNetAmt.Value > 0 And txtTotQty.Value > 0 Then
                    txtNetTradeRate.Text = txtNetAmt.Value / txtTotQty.Value
                Else
                    txtNetTradeRate.Text = 0
                End If


                ' Same amounts as the net trade rate but divided per base unit; when neither guard
                ' holds, txtPrate keeps its previous value instead of being zeroed.
                If ModuleMain1.oOPTION1.SaleTaxType = 0 And txtGrossAmt.Value > 0 And txtTotQty.Value > 0 Then

                    txtPrate.Text = txtGrossAmt.Value / (txtTotQty.Value * lnConversionRatio)
                ElseIf ModuleMain1.oOPTION1.SaleTaxType = 1 And txtNetAmt.Value > 0 And txtTotQty.Value > 0 Then

                    txtPrate.Text = txtNetAmt.Value / (txtTotQty.Value * lnConversionRatio)
                Else


                End If

                ' The trade rate is the bill rate or the MRP per base unit, chosen by
                ' SaleRateType; any other value leaves it unchanged.
                If ModuleMain1.oOPTION1.SaleRateType = 1 Then
                    txtTradeRate.Text = txtBillRate.Value / obs1.Current("ConversionRatio")
                ElseIf ModuleMain1.oOPTION1.SaleRateType = 2 Then
                    txtTradeRate.Text = txtMrpAll.Value / obs1.Current("ConversionRatio")
                Else


                End If

            Catch ex As Exception
                ShowError(ex)
            End Try


        End If

    End Sub


    ''' <summary>
    ''' The item form is shown modally, so the handler waits until it closes and then disposes it.
    ''' </summary>
    Private Sub btnItem_Click1(sender As Object, e As EventArgs) Handles btnItem.Click
        Try
            Dim frm As New frmItems1
            With frm
                .ShowDialog()
                .Dispose()
            End With
            frm = Nothing


        Catch ex As Exception
            ShowError(ex)
        End Try
        Exit Sub
    End Sub

    ''' <summary>
    ''' Remembers the trade discount percent on entry so Validating can tell whether the user
    ''' changed it.
    ''' </summary>
    Private Sub txtTDiscPer_GotFocus(sender As Object, e As EventArgs) Handles txtTDiscPer.GotFocus

        Try

            TradeDiscBeforeChange = txtTDiscPer.Value

        Catch ex As Exception
            ShowError(ex)
        End Try
        Exit Sub

    End Sub

    Private Sub txtTDiscPer_Validating(sender As Object, e As CancelEventArgs) Handles txtTDiscPer.Validating
        Try

            ' Only a changed value prompts for the discount type; myChoice is read after Dispose,
            ' and an unchanged value keeps the previous myTradeDisc, which
            ' InsertUpdateTradeDiscChart acts on.
            If TradeDiscBeforeChange <> txtTDiscPer.Value Then

                Dim frm As New frmChoiceDiscountType

                With frm
                    .ShowDialog()
                    .Dispose()
                End With

                myTradeDisc = frm.myChoice
            Else

            End If
        Catch ex As Exception
            ShowError(ex)
        End Try
        Exit Sub

    End Sub

    ''' <summary>
    ''' Remembers the item discount percent on entry for the comparison in txtIDiscPer_Validating.
    ''' </summary>
    Private Sub txtIDiscPer_GotFocus(sender As Object, e As EventArgs) Handles txtIDiscPer.GotFocus

        Try

            IDiscBeforeChange = txtIDiscPer.Value

        Catch ex As Exception
            ShowError(ex)
        End Try
        Exit Sub

    End Sub

    Private Sub txtIDiscPer_Validating(sender As Object, e As EventArgs) Handles txtIDiscPer.Validating
        Try

            ' A changed item discount stores the chosen type in myItemDisc; an unchanged one keeps
            ' the previous choice.
            If IDiscBeforeChange <> txtIDiscPer.Value Then

                Dim frm As New frmChoiceItemDiscountType
                With frm
                    .ShowDialog()
                    .Dispose()
                End With

                myItemDisc = frm.myChoice
            Else

            End If
        Catch ex As Exception
            ShowError(ex)
        End Try
        Exit Sub

    End Sub
    ''' <summary>
    ''' Saves the text of txtTDiscPer as it stands as the customer's return discount, in the table
    ''' chosen by myTradeDisc: 2 per item, 3 per manufacturer of the item, 4 per customer; 1 and any
    ''' other value save nothing. Each case counts existing rows, then updates every matching row
    ''' when there are any and inserts one otherwise. Update and insert errors are shown in two
    ''' message boxes and do not stop the method; other errors go to ShowError.
    ''' </summary>
    Private Sub InsertUpdateTradeDiscChart()

        Dim cnt As Object
        Dim mfgID As Integer

        Try
            Select Case myTradeDisc
                Case 1
                Case 2


                    ' When this count comes back as Nothing, nothing is saved for the item.
                    cnt = DataMaster.oSQL.Run.GetValue("SELECT count(Customerid) FROM item_discount WHERE Customerid= " & _myCustomerID.ToString & " AND ItemID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)

                    If Not cnt Is Nothing Then


                        If (cnt > 0) Then
                            Dim oUpdSQL As New sUpdateSQL

                            With oUpdSQL
                                .TABLEc = "item_discount"
                                .SETc = oLIB.GetExpr("ReturnTradeDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)
                                .WHEREc = "Customerid= " & _myCustomerID.ToString & " AND ItemID = " & obs1.Current("hID").ToString
                            End With

                            Try
                                DataMaster.oSQL.Run.UpdateCommand(oUpdSQL.GetSql)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
                            Finally

                            End Try

                        Else
                            Try
                                ' Values are joined into one comma-separated list in the same
                                ' order as the column list.
                                DataMaster.oSQL.Run.InsertCommand("item_discount", "Customerid" + "," + "itemID" + "," + "ReturnTradeDiscPercent", _myCustomerID.ToString + "," + obs1.Current("hID").ToString + "," + txtTDiscPer.Text.ToString, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
                            Finally

                            End Try

                        End If

                    End If


                Case 3

                    ' Case 3 keys the row by the manufacturer recorded on the item rather than by
                    ' the item itself.
                    mfgID = DataMaster.oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE ItemID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)

                    cnt = DataMaster.oSQL.Run.GetValue("SELECT count(customerid) FROM mfg_discount WHERE customerid= " & _myCustomerID.ToString & " AND mfgID = " & mfgID.ToString, eConnString.BussinessOrData)

                    If Not cnt Is Nothing Then


                        If (cnt > 0) Then
                            Dim oUpdSQL As New sUpdateSQL

                            With oUpdSQL
                                .TABLEc = "mfg_discount"
                                ' The manufacturer and customer tables use the column
                                ' ReturnDiscPercent, while item_discount uses
                                ' ReturnTradeDiscPercent.
                                .SETc = oLIB.GetExpr("ReturnDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)
                                .WHEREc = "customerid= " & _myCustomerID.ToString & " AND mfgID = " & mfgID.ToString
                            End With

                            Try
                                DataMaster.oSQL.Run.UpdateCommand(oUpdSQL.GetSql)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
                            Finally

                            End Try

                        Else
                            Try
                                DataMaster.oSQL.Run.InsertCommand("mfg_discount", "Customerid" + "," + "mfgID" + "," + "ReturnDiscPercent", _myCustomerID.ToString + "," + mfgID.ToString + "," + txtTDiscPer.Text.ToString, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
                            Finally

                            End Try

                        End If

                    End If


                Case 4


                    ' The count is held in an Integer, so this case has no Nothing check and
                    ' inserts whenever no row for the customer exists.
                    Dim tradeCnt As Integer = DataMaster.oSQL.Run.GetCount("trade_discount", "Customerid", eConnString.BussinessOrData, "Customerid=" & _myCustomerID.ToString)

                    If (tradeCnt > 0) Then
                        Dim oUpdSQL As New sUpdateSQL

                        With oUpdSQL
                            .TABLEc = "trade_discount"
                            .SETc = oLIB.GetExpr("ReturnDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)
                            .WHEREc = "customerid= " & _myCustomerID.ToString
                        End With

                        Try
                            DataMaster.oSQL.Run.UpdateCommand(oUpdSQL.GetSql)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
                        Finally

                        End Try

                    Else
                        Try
                            DataMaster.oSQL.Run.InsertCommand("trade_discount", "Customerid" + "," + "ReturnDiscPercent", _myCustomerID.ToString + "," + txtTDiscPer.Text.ToString, eConnString.BussinessOrData)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
                        Finally

                        End Try

                    End If

            End Select
        Catch ex As Exception
            ShowError(ex)
        End Try
        Exit Sub

    End Sub

End Class
End Namespace
