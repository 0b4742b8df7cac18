' Drives line-item entry on a sales form. It recalculates every derived amount when an entry field
' is validated, opens item and discount-choice dialogs, writes a party's discount back to the
' discount tables, and colours the profit box. Each Validated handler runs CalculateTrade and then
' koto. koto reads the current rows of obs and obs1 and the flags in oOPTION1, then fills the text
' boxes in a fixed order: quantities, discounts, NCCD and cess, taxable value and tax, additional
' cess, net and gross amounts, rates, profit and running totals. The discount-chart writers act on
' the choices stored in myTradeDisc and myItemDisc. Errors are reported through
' MyError.ViewSingle.
Imports HisabSys
Imports HisabGstES
Imports System.Data.OleDb
Imports Newtonsoft.Json
Imports DevExpress
Imports DevExpress.XtraPrinting

Imports DevExpress.XtraReports.UI
Namespace HisabGST
Partial Public Class GaldatecMedicineRetailGST
    Inherits oFormBase


    ''' <summary>
    ''' The choice dialog appears only when the item discount differs from IDiscBeforeChange. The
    ''' selection is kept in myItemDisc, which InsertUpdateItemDiscChart later reads to decide where
    ''' the discount is saved.
    ''' </summary>
    Private Sub txtIDiscPer_Validating(sender As Object, e As System.EventArgs) Handles txtIDiscPer.Validating
        Try
            If txtIDiscPer.Value <> IDiscBeforeChange Then
                Dim oAsk As New frmChoiceItemDiscountType
                oAsk.ShowDialog()
                oAsk.Dispose()
                myItemDisc = oAsk.myChoice
                Me.Focus() 'neeeded after change made (may be a bug in Opacity) Check in other form that we can set focus from child forms
            End If

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try

    End Sub

    Private Sub txtQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtQty.KeyDown

    End Sub

    ''' <summary>
    ''' One handler serves every field that affects the line's amounts. CalculateTrade runs before
    ''' koto, so koto works from whatever values CalculateTrade leaves in the boxes.
    ''' </summary>
    Private Sub txtQty_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQty.Validated, txtFree.Validated, txtBillRate.Validated, _
        txtMrpAll.Validated, txtTotQty.Validated, txtAddlCessRt.Validated, cboTaxPercent.Validated, txtNccdPercent.Validated, txtTaxSuff.Validated, _
        txtCessPercent.Validated, txtIDiscPer.Validated, txtTDiscPer.Validated, txtTdiscAmt.Validated, TxtExtraDiscount.Validated

        CalculateTrade()
        koto()
    End Sub
    ''' <summary>
    ''' Does nothing unless both obs and obs1 have rows, because later steps read obs1.Current for
    ''' ConversionRatio and hID. Each result is written into a text box and read back through .Value
    ''' by later steps, so the order of the statements matters.
    ''' </summary>
    Private Sub koto()
        If obs.Count > 0 And obs1.Count > 0 Then
            Try

                ' Val takes only the leading number of the combo text, so "12 %" gives 12 and an
                ' empty text gives 0.
                TxtTaxPercent.Text = CStr(Val(cboTaxPercent.Text))

                ' Total quantity includes free goods, but the bill amount charges only the paid
                ' quantity. For example, qty 10, free 2 and rate 50 give a total of 12 and a bill
                ' of 500.
                txtTotQty.Text = txtQty.Value + txtFree.Value
                txtBillAmount.Text = txtQty.Value * txtBillRate.Value

                ' A positive percentage is flipped negative in its own box, and the amount is
                ' computed from the flipped value, so discounts are always held as negatives. For
                ' example, 10 on a bill of 500 becomes -10 and -50. Running koto again gives the
                ' same result.
                If txtIDiscPer.Value > 0 Then
                    txtIDiscPer.Text = -1 * txtIDiscPer.Value
                    txtIDiscAmt.Text = txtIDiscPer.Value * txtBillAmount.Value * 0.01
                Else
                    txtIDiscAmt.Text = txtIDiscPer.Value * txtBillAmount.Value * 0.01
                End If

                ' With TradeDisAfterIdisSales, the trade discount is taken on the bill after the
                ' (negative) item discount. For example, 5% of (500 - 50) gives -22.5. Without it,
                ' 5% of 500 gives -25.
                If oOPTION1.TradeDisAfterIdisSales = True Then

                    If txtTDiscPer.Value > 0 Then
                        txtTDiscPer.Text = -1 * txtTDiscPer.Value
                        txtTdiscAmt.Text = txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value) * 0.01
                    Else
                        txtTdiscAmt.Text = txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value) * 0.01
                    End If

                Else

                    If txtTDiscPer.Value > 0 Then
                        txtTDiscPer.Text = -1 * txtTDiscPer.Value
                        txtTdiscAmt.Text = txtTDiscPer.Value * txtBillAmount.Value * 0.01
                    Else
                        txtTdiscAmt.Text = txtTDiscPer.Value * txtBillAmount.Value * 0.01
                    End If

                End If

                ' The extra discount is an amount rather than a percentage, and it is made
                ' negative in the same way.
                If TxtExtraDiscount.Value > 0 Then
                    TxtExtraDiscount.Text = -1 * TxtExtraDiscount.Value
                ElseIf TxtExtraDiscount.Value = 0 Then
                    TxtExtraDiscount.Text = 0
                End If

                ' All three parts are already negative, so the total discount is negative, for
                ' example -50 - 22.5 - 10 = -82.5.
                txtTotDiscAmt.Text = txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value

                ' NCCD and cess are percentages of the bill amount. A negative percentage matches
                ' neither branch, so the amount box keeps its previous value.
                If txtNccdPercent.Value > 0 Then
                    txtNccdAmt.Text = txtNccdPercent.Value * txtBillAmount.Value * 0.01
                ElseIf txtNccdPercent.Value = 0 Then
                    txtNccdAmt.Text = 0
                End If

                If txtCessPercent.Value > 0 Then
                    txtCessAmt.Text = txtCessPercent.Value * txtBillAmount.Value * 0.01
                ElseIf txtCessPercent.Value = 0 Then
                    txtCessAmt.Text = 0
                End If

                '--------------Taxable Amount & Tax Amount---------------
                If oOPTION1.SaleTaxType = 0 Then

                    ' Discounts enter the taxable value only with TaxAfterDiscSales.
                    If oOPTION1.TaxAfterDiscSales = True Then
                        ' TaxonFreeSales picks total quantity, including free goods, rather than
                        ' paid quantity for the base. The negative discounts are added, so with
                        ' rate 50, total 12 and discounts -82.5, the taxable value is 517.5 plus
                        ' NCCD and txtTaxSuff.
                        If oOPTION1.TaxonFreeSales Then

                            TxtTaxableAmt.Text = txtTotQty.Value * txtBillRate.Value + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        Else
                            TxtTaxableAmt.Text = txtQty.Value * txtBillRate.Value + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        End If


                    Else
                        ' In this branch the discounts are left out of the taxable value.
                        If oOPTION1.TaxonFreeSales Then
                            TxtTaxableAmt.Text = txtTotQty.Value * txtBillRate.Value + txtNccdAmt.Value + txtTaxSuff.Value
                        Else
                            TxtTaxableAmt.Text = txtQty.Value * txtBillRate.Value + txtNccdAmt.Value + txtTaxSuff.Value
                        End If

                    End If
                    ' For example, 517.5 at 12% gives a tax of 62.1.
                    txtTaxAmt.Text = TxtTaxableAmt.Value * TxtTaxPercent.Value * 0.01

                ElseIf oOPTION1.SaleTaxType = 1 Then
                    ' In type 1 the base comes from txtMrpAll divided by obs1's ConversionRatio.
                    ' For example, MRP 120 with a ratio of 10 gives 12 per unit, and 12 units give
                    ' 144. If MRP is not positive, the taxable box keeps its previous value, and
                    ' tax is still computed from it. A SaleTaxType other than 0 or 1 leaves both
                    ' taxable value and tax untouched.
                    If oOPTION1.TaxAfterDiscSales = True Then
                        If txtMrpAll.Value > 0 Then
                            If oOPTION1.TaxonFreeSales Then
                                TxtTaxableAmt.Text = txtMrpAll.Value / obs1.Current("ConversionRatio") * txtTotQty.Value + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value

                            Else
                                TxtTaxableAmt.Text = txtMrpAll.Value / obs1.Current("ConversionRatio") * txtQty.Value + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value

                            End If

                        End If
                        txtTaxAmt.Text = TxtTaxableAmt.Value * TxtTaxPercent.Value * 0.01
                    Else
                        If txtMrpAll.Value > 0 Then
                            If oOPTION1.TaxonFreeSales Then
                                TxtTaxableAmt.Text = txtMrpAll.Value / obs1.Current("ConversionRatio") * txtTotQty.Value
                            Else
                                TxtTaxableAmt.Text = txtMrpAll.Value / obs1.Current("ConversionRatio") * txtQty.Value
                            End If
                        End If

                        txtTaxAmt.Text = TxtTaxableAmt.Value * TxtTaxPercent.Value * 0.01
                    End If

                End If


                If txtAddlCessRt.Value > 0 Then
                    ' The item's AddlCessOn setting is read fresh from the items table, keyed by
                    ' obs1's current hID.
                    Dim AddlCessType = DataMaster.oSQL.Run.GetValue("SELECT AddlCessOn FROM items WHERE hID= " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    If Not AddlCessType.ToString.Trim = "" Then
                        ' For the two per-unit settings, the rate applies per paid unit: 2 × 10
                        ' units = 20. Any other non-empty setting treats the rate as a percentage
                        ' of the bill: 2% of 500 = 10. An empty setting leaves the amount
                        ' unchanged.
                        If AddlCessType.ToString.Trim = "Per Main Unit" Or AddlCessType = "Per Alt Unit" Then
                            txtAddlCessAmt.Text = txtAddlCessRt.Value * txtQty.Value '18Sep2018
                        Else
                            txtAddlCessAmt.Text = txtAddlCessRt.Value * txtBillAmount.Value * 0.01 'Since default case is Rs / item
                        End If
                    End If

                Else
                    txtAddlCessAmt.Text = 0
                End If

                ' Discounts are already negative here.
                txtNetAmt.Text = txtBillAmount.Value + txtTaxAmt.Value + txtTotDiscAmt.Value + txtCessAmt.Value + txtAddlCessAmt.Value + txtNccdAmt.Value + txtTaxSuff.Value

                ' Net rate is spread over the total quantity, including free goods. It falls back
                ' to 0 when either value is not positive, which also prevents division by zero.
                If txtNetAmt.Value > 0 And txtTotQty.Value > 0 Then
                    txtNetRate.Text = txtNetAmt.Value / txtTotQty.Value
                Else
                    txtNetRate.Text = 0
                End If

                ' In type 0, gross strips tax, cess and additional cess from net, leaving bill,
                ' discounts, NCCD and txtTaxSuff. In type 1, gross equals net.
                If oOPTION1.SaleTaxType = 0 Then
                    txtGrossAmt.Text = txtNetAmt.Value - txtTaxAmt.Value - txtCessAmt.Value - txtAddlCessAmt.Value
                ElseIf oOPTION1.SaleTaxType = 1 Then
                    txtGrossAmt.Text = txtNetAmt.Value
                End If


                ' When neither condition holds, the net trade rate is reset to zero.
                If oOPTION1.SaleTaxType = 0 And txtGrossAmt.Value > 0 And txtTotQty.Value > 0 Then
                    txtNetTradeRate.Text = txtGrossAmt.Value / txtTotQty.Value
                ElseIf oOPTION1.SaleTaxType = 1 And txtNetAmt.Value > 0 And txtTotQty.Value > 0 Then
                    txtNetTradeRate.Text = txtNetAmt.Value / txtTotQty.Value
                Else
                    txtNetTradeRate.Text = 0
                End If


                ' Profit is the margin per unit over TxtPrate, times total quantity. For example,
                ' (40 - 35) × 12 = 60.
                txtGrossProfit.Text = (txtNetTradeRate.Value - TxtPrate.Value) * txtTotQty.Value 'Updated 08Aug2019

                ' The line's value before the edit is subtracted so that re-editing a line
                ' replaces its share rather than adding it twice. For example, a total of 1000
                ' with the line going from 60 to 80 gives 1020.
                txtTotProfit.Text = lnTotProfit + txtGrossProfit.Value - lnGrossProfitBeforeEdit '' Net GrossProfit
                txtTotNet.Text = lnTotNetAmount + txtNetAmt.Value - lnTotNetAmountBeforeEdit
            Catch ex As Exception

                MyError.ViewSingle(ex, Nothing)

            End Try
        End If
    End Sub

    ''' <summary>
    ''' F4 opens the item dialog modally while this form is faded to 0.1 opacity. Opacity and focus
    ''' are restored once the dialog closes.
    ''' </summary>
    Private Sub txtProductName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProductName.KeyDown


        Try
            If e.KeyCode = Keys.F4 Then
                Me.Opacity = 0.1
                Dim currProdid As Integer
                currProdid = oOPTION1.ItemScreen
                Dim oEdit As New frmItems1
                oEdit.ShowDialog()
                oEdit.Dispose()
                oEdit = Nothing
                Me.Opacity = 1
                Me.Focus() 'neeeded after change made (may be a bug in Opacity) Check in other form that we can set focus from child forms

            End If
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The item dialog is preloaded with the current row's itemID when obs has rows. With no rows,
    ''' myItemid is left unset.
    ''' </summary>
    Private Sub btnItem_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnItem.Click
        Dim lnItemid As Integer = 0

        If obs.Count > 0 Then
            lnItemid = obs.Current("itemID")
        Else
            lnItemid = 0
        End If

        Try
            Dim oForm As New frmItems1
            If lnItemid > 0 Then oForm.myItemid = lnItemid
            oForm.ShowDialog()
            oForm.Dispose()
            oForm = Nothing
            Me.Focus() 'neeeded after change made (may be a bug in Opacity) Check in other form that we can set focus from child forms

            Me.Refresh()
            Exit Sub
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Saves the current trade discount according to myTradeDisc. Choice 1 does nothing, 2 saves
    ''' per party and item, 3 per party and manufacturer, and 4 per party alone. Users without
    ''' EditDiscountChart skip all of it. txtTDiscPer.Text is stored as shown, which after koto is
    ''' the negative form.
    ''' </summary>
    Private Sub InsertUpdateTradeDiscChart()
        If Not LocalUsrRole.EditDiscountChart Then Exit Sub
        Try

            Dim ochoice As Decimal = Me.myTradeDisc
            Select Case ochoice
                Case 1

                Case 2 'Apply Only to this Party for this Item
                    ' A row count decides between update and insert. If no value comes back,
                    ' neither is attempted.
                    Dim docid As Object = DataMaster.oSQL.Run.GetValue("SELECT count(customerid) FROM item_discount WHERE customerid= " & Me._myCustomerID.ToString & " AND itemID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    If Not docid Is Nothing Then 'Update it
                        If docid > 0 Then
                            Dim sqlq As New sUpdateSQL
                            sqlq.TABLEc = "item_discount"
                            sqlq.SETc = oLIB.GetExpr("TradeDiscPercent", txtTDiscPer.Text, eDataType.Numeric)
                            sqlq.WHEREc = "customerid= " & Me._myCustomerID.ToString & " AND ItemID = " & obs1.Current("hID").ToString
                            Try

                                ' A failed write shows the message and the stack trace in two
                                ' boxes, and the method then carries on.
                                DataMaster.oSQL.Run.UpdateCommand(sqlq.GetSql)

                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)

                            Finally

                            End Try

                        Else
                            Dim _Table As String = "item_discount"
                            Dim _Fields As String = "customerid,itemID,TradeDiscPercent"
                            Dim _Values As String = Me._myCustomerID.ToString & "," & obs1.Current("hID").ToString & "," & txtTDiscPer.Text.ToString
                            Try
                                DataMaster.oSQL.Run.InsertCommand(_Table, _Fields, _Values, eConnString.BussinessOrData)

                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)

                            Finally

                            End Try

                        End If
                    End If

                Case 3 'Apply to thie Party for all Items of this Mfg
                    Dim mfgid As Integer = 0
                    ' The manufacturer is looked up from the item first, and the mfg_discount row
                    ' is keyed on customer and that manufacturer.
                    mfgid = DataMaster.oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    Dim docid As Object = DataMaster.oSQL.Run.GetValue("SELECT count(customerid) FROM mfg_discount WHERE customerid= " & Me._myCustomerID.ToString & " AND mfgID = " & mfgid.ToString, eConnString.BussinessOrData)
                    If Not docid Is Nothing Then
                        If docid > 0 Then
                            Dim sqlq As New sUpdateSQL
                            sqlq.TABLEc = "mfg_discount"
                            sqlq.SETc = oLIB.GetExpr("TradeDiscPercent", txtTDiscPer.Text, eDataType.Numeric)
                            sqlq.WHEREc = "customerid= " & Me._myCustomerID.ToString & " AND mfgID = " & mfgid.ToString
                            Try

                                DataMaster.oSQL.Run.UpdateCommand(sqlq.GetSql)

                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)

                            Finally

                            End Try
                        Else
                            Dim _Table As String = "mfg_discount"
                            Dim _Fields As String = "customerid,mfgID,TradeDiscPercent"
                            Dim _Values As String = Me._myCustomerID.ToString & "," & mfgid.ToString & "," & txtTDiscPer.Text.ToString
                            Try
                                DataMaster.oSQL.Run.InsertCommand(_Table, _Fields, _Values, eConnString.BussinessOrData)

                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)

                            Finally

                            End Try
                        End If
                    End If
                Case 4 'Apply to this Party for all Items & all mfg
                    ' This choice keys only on the customer, so one trade_discount row covers all
                    ' of the party's items.
                    Dim docid As Object = DataMaster.oSQL.Run.GetValue("SELECT count(customerid) FROM trade_discount WHERE customerid= " & Me._myCustomerID.ToString, eConnString.BussinessOrData)
                    If docid > 0 Then
                        Dim sqlq As New sUpdateSQL
                        sqlq.TABLEc = "trade_discount"
                        sqlq.SETc = oLIB.GetExpr("TradeDiscPercent", txtTDiscPer.Text, eDataType.Numeric)
                        sqlq.WHEREc = "customerid= " & Me._myCustomerID.ToString

                        Try

                            DataMaster.oSQL.Run.UpdateCommand(sqlq.GetSql)

                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)

                        Finally

                        End Try
                    Else
                        Dim _Table As String = "trade_discount"
                        Dim _Fields As String = "customerid,TradeDiscPercent"
                        Dim _Values As String = Me._myCustomerID.ToString & "," & txtTDiscPer.Text.ToString
                        Try
                            DataMaster.oSQL.Run.InsertCommand(_Table, _Fields, _Values, eConnString.BussinessOrData)

                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)

                        Finally

                        End Try
                    End If

            End Select

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Same update-or-insert pattern as the trade chart, but it acts only on choice 2 from
    ''' myItemDisc. It writes the item discount percentage into the party and item row of
    ''' item_discount. Other choices leave the tables untouched.
    ''' </summary>
    Private Sub InsertUpdateItemDiscChart()
        If Not LocalUsrRole.EditDiscountChart Then Exit Sub
        Try

            Dim ochoice As Decimal = Me.myItemDisc
            Select Case ochoice
                Case 1

                Case 2 'Apply Only to this Party for this Item
                    Dim docid As Object = DataMaster.oSQL.Run.GetValue("SELECT count(customerid) FROM item_discount WHERE customerid= " & Me._myCustomerID.ToString & " AND itemID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    If Not docid Is Nothing Then 'Update it
                        If docid > 0 Then
                            Dim sqlq As New sUpdateSQL
                            sqlq.TABLEc = "item_discount"
                            sqlq.SETc = oLIB.GetExpr("idiscPercent", txtIDiscPer.Text, eDataType.Numeric)
                            sqlq.WHEREc = "customerid= " & Me._myCustomerID.ToString & " AND itemID = " & obs1.Current("hID").ToString
                            Try

                                DataMaster.oSQL.Run.UpdateCommand(sqlq.GetSql)

                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)

                            Finally

                            End Try

                        Else
                            Dim _Table As String = "item_discount"
                            Dim _Fields As String = "customerid,itemID,idiscPercent"
                            Dim _Values As String = Me._myCustomerID.ToString & "," & obs1.Current("hID").ToString & "," & txtIDiscPer.Text.ToString
                            Try
                                DataMaster.oSQL.Run.InsertCommand(_Table, _Fields, _Values, eConnString.BussinessOrData)

                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)

                            Finally

                            End Try

                        End If
                    End If

                    Exit Sub

            End Select

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The colour is set on DisabledColors, so it shows while the box is read-only. A loss turns it
    ''' red, and zero or a gain turns it yellow-green.
    ''' </summary>
    Private Sub txtGrossProfit_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGrossProfit.TextChanged
        Try
            If txtGrossProfit.Value < 0 Then
                txtGrossProfit.DisabledColors.BackColor = Color.Red
            Else
                txtGrossProfit.DisabledColors.BackColor = Color.YellowGreen
            End If

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try

    End Sub
End Class
End Namespace
