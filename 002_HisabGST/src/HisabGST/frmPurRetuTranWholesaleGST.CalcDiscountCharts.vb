' Calculates the amounts for one line of a wholesale GST purchase return and saves the vendor's
' discount percentages to discount chart tables. koto reads the quantity, rate, discount, NCCD,
' cess and tax fields and writes back the taxable, tax, net and gross amounts and the per-unit
' rates. It runs again when the tax combo is validated. The two chart methods use the myTradeDisc
' and myItemDisc settings to choose a table, then update the vendor's row or insert one. The other
' handlers open item pickers, check add and delete rights through LocalUsrRole, remember the last
' item for the item list and set Esc handling after a cancel.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabGST.HisabError

Namespace HisabGST
Partial Public Class frmPurRetuTranWholesaleGST
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Recalculates every derived amount of the current line from the entry fields. Discounts are
    ''' kept as negative numbers, so they are added rather than subtracted. Example: qty 10, rate
    ''' 100, item discount 10%, extra discount 50, tax 12%, nothing else, tax after discount, no
    ''' free units. Bill is 1000 and discounts are -100 and -50, so taxable is 850 and tax is 102.
    ''' Net is 1000 + 102 - 150 = 952, gross is 850 and the net trade rate is 85.
    ''' </summary>
    Private Sub koto()
        ' Both binding sources must have a current row, because later steps read
        ' obs1.Current("ConversionRatio"). With And both counts are evaluated, not
        ' short-circuited.
        If obs.Count > 0 And obs1.Count > 0 Then
            Try
                ' Val keeps only the leading number of the combo text, so "12%" gives 12 and text
                ' that does not start with a digit gives 0.
                TxtTaxPercent.Text = Val(CType(cboTaxPercent, Windows.Forms.ComboBox).Text)
                ' Total quantity includes free units. The bill amount below does not, since only
                ' billed units carry the rate.
                txtTotQty.Text = (txtQty.Value + txtFree.Value)
                txtBillAmount.Text = txtQty.Value * txtBillRate.Value
                ' A positive percentage is flipped to negative in the field itself, so later reads
                ' and the saved chart value see the sign. For example, 5% on a bill of 1000
                ' becomes -5 and gives an amount of -50.
                If txtIDiscPer.Value > 0 Then
                    txtIDiscPer.Text = -txtIDiscPer.Value
                    txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
                Else
                    txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
                End If

                ' With this option on, the trade discount applies to the bill after the item
                ' discount. Bill 1000 with item discount -50 and trade 2% gives -2 * 950 * 0.01 =
                ' -19.
                If oOPTION1.TradeDisAfterIdisSales Then
                    If txtTDiscPer.Value > 0 Then
                        txtTDiscPer.Text = -txtTDiscPer.Value
                        txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01
                    Else
                        txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01
                    End If
                Else
                    If txtTDiscPer.Value > 0 Then
                        txtTDiscPer.Text = -txtTDiscPer.Value
                        txtTdiscAmt.Text = (txtTDiscPer.Value * txtBillAmount.Value) * 0.01
                    Else
                        txtTdiscAmt.Text = (txtTDiscPer.Value * txtBillAmount.Value) * 0.01
                    End If
                End If

                ' Extra discount is an amount, not a percentage. A positive amount is negated,
                ' zero is written as 0, and a negative amount is left as it is.
                If TxtExtraDiscount.Value > 0 Then
                    TxtExtraDiscount.Text = -TxtExtraDiscount.Value
                ElseIf TxtExtraDiscount.Value = 0 Then
                    TxtExtraDiscount.Text = 0
                End If

                ' Total discount is the sum of three negative parts, so it is zero or negative.
                txtTotDiscAmt.Text() = txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value
                ' NCCD and cess are percentages of the bill amount before discounts. A negative
                ' percentage matches neither branch and leaves the previous amount in place.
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

                ' Taxable value is rate times quantity, plus the negative discounts when
                ' TaxAfterDiscSales is on, NCCD and txtTaxSuff. TaxonFreeSales decides whether
                ' free units count. For example, qty
                ' 10, free 2, rate 100 and discounts -150 give 1050 with free units and 850
                ' without. At 12% the first gives tax 126.
                If oOPTION1.SaleTaxType = 0 Then
                    If oOPTION1.TaxAfterDiscSales Then
                        If (oOPTION1.TaxonFreeSales) Then
                            TxtTaxableAmt.Text = ((txtTotQty.Value * txtBillRate.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value)
                        Else
                            TxtTaxableAmt.Text = ((txtQty.Value * txtBillRate.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value)
                        End If
                    Else
                        If (oOPTION1.TaxonFreeSales) Then
                            TxtTaxableAmt.Text = ((txtTotQty.Value * txtBillRate.Value) + txtNccdAmt.Value + txtTaxSuff.Value)
                        Else
                            TxtTaxableAmt.Text = ((txtQty.Value * txtBillRate.Value) + txtNccdAmt.Value + txtTaxSuff.Value)
                        End If
                    End If
                    txtTaxAmt.Text = ((TxtTaxableAmt.Value * TxtTaxPercent.Value) * 0.01)
                ElseIf oOPTION1.SaleTaxType = 1 Then
                    If oOPTION1.TaxAfterDiscSales Then
                        ' If no MRP is entered, the taxable amount keeps its earlier value, but
                        ' tax is still recalculated from it below.
                        If txtMrpAll.Value > 0 Then
                            If (oOPTION1.TaxonFreeSales) Then
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtTotQty.Value + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value)
                            Else
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtQty.Value + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value)
                            End If
                        End If
                    Else
                        If txtMrpAll.Value > 0 Then
                            If (oOPTION1.TaxonFreeSales) Then
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtTotQty.Value)
                            Else
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * (txtQty.Value))
                            End If
                        End If
                    End If
                    txtTaxAmt.Text = ((TxtTaxableAmt.Value * TxtTaxPercent.Value) * 0.01)
                End If

                ' NCCD and the tax surcharge field go into both the taxable amount and the net
                ' amount. Tax and the negative discounts are added to the bill amount to give the
                ' net.
                txtNetAmt.Text = (txtBillAmount.Value + txtTaxAmt.Value + txtTotDiscAmt.Value + txtCessAmt.Value + txtNccdAmt.Value + txtTaxSuff.Value)
                ' The net rate divides by total quantity, free units included, so free goods lower
                ' the per-unit cost.
                If txtNetAmt.Value > 0 And txtTotQty.Value > 0 Then
                    txtNetRate.Text = txtNetAmt.Value / txtTotQty.Value
                Else
                    txtNetRate.Text = 0
                End If

                ' In rate-based mode the gross is net minus tax and cess. In MRP mode the net is
                ' used as the gross. For any other SaleTaxType the gross field is not changed.
                If oOPTION1.SaleTaxType = 0 Then
                    txtGrossAmt.Text = txtNetAmt.Value - txtTaxAmt.Value - txtCessAmt.Value
                ElseIf oOPTION1.SaleTaxType = 1 Then
                    txtGrossAmt.Text = txtNetAmt.Value
                End If

                ' If neither condition holds, the net trade rate is reset to zero, like the net
                ' rate.
                If oOPTION1.SaleTaxType = 0 And txtGrossAmt.Value > 0 And txtTotQty.Value > 0 Then
                    txtNetTradeRate.Text = txtGrossAmt.Value / txtTotQty.Value
                ElseIf oOPTION1.SaleTaxType = 1 And txtNetAmt.Value > 0 And txtTotQty.Value > 0 Then
                    txtNetTradeRate.Text = txtNetAmt.Value / txtTotQty.Value
                Else
                    txtNetTradeRate.Text = 0
                End If
            Catch ce As Exception
                clsCommon.ShowError(ce)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' F4 in the product name box opens the item master modally. The form is dimmed while the
    ''' dialog is open and restored after it closes.
    ''' </summary>
    Private Sub txtProductName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProductName.KeyDown
        Try
            If e.KeyCode = Keys.F4 Then
                Me.Opacity = 0.1
                ' Only ItemScreen 1 opens a dialog. For any other value, F4 only dims the form and
                ' restores it.
                Select Case oOPTION1.ItemScreen
                    Case 1
                        Dim fc As New frmItems1
                        fc.ShowDialog()
                        fc.Dispose()
                        fc = Nothing
                End Select

                Me.Opacity = 1
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the item master modally and disposes it after it closes, so each click creates a new
    ''' form.
    ''' </summary>
    Private Sub btnItem_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItem.Click
        Try
            Dim fc As New frmItems1
            fc.ShowDialog()
            fc.Dispose()
            fc = Nothing
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current trade discount percentage to the chart chosen by myTradeDisc. 2 stores it
    ''' per vendor and item, 3 per vendor and manufacturer, and 4 per vendor only. 1 and any other
    ''' value save nothing. The value is written as the field's text, which koto will have made
    ''' negative if it was positive.
    ''' </summary>
    Private Sub InsertUpdateTradeDiscChart()
        Try
            Select Case myTradeDisc
                Case 1

                Case 2
                    ' The vendor ID goes into the SQL unquoted, while the item GUID is passed
                    ' through ToSave. The row count decides between update and insert, so there is
                    ' at most one row per vendor and item.
                    Dim cc As Object = oSQL.Run.GetValue("SELECT count(customerguid) FROM item_discount WHERE customerguid= " & _myVendorID.ToString & " AND ItemGUID = " & oLIB.Strings.ToSave(obs1.Current("ItemGUID").ToString), eConnString.BussinessOrData)
                    ' If the count returns nothing, neither the update nor the insert runs.
                    If Not (cc Is Nothing) Then
                        If cc > 0 Then
                            'update sql
                            Dim oUSQL As New sUpdateSQL
                            With oUSQL
                                .TABLEc = "item_discount"
                                .SETc = oLIB.GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)
                                .WHEREc = "customerguid= " & _myVendorID.ToString & " AND ItemGUID = " & oLIB.Strings.ToSave(obs1.Current("ItemGUID").ToString)
                            End With

                            Try
                                oSQL.Run.UpdateCommand(oUSQL.GetSql())
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            End Try
                        Else
                            'Insert sql
                            Dim mxTable As String = "item_discount"
                            Dim mxFields As String = "customerguid,itemGUID,TradeDiscPercent"
                            ' The insert fills only the trade discount column. item_discount is
                            ' shared with InsertUpdateItemDiscChart, so whichever method runs
                            ' second finds the row and updates its own column.
                            Dim mxValues As String = _myVendorID.ToString & "," & oLIB.Strings.ToSave(obs1.Current("ItemGUID").ToString) & "," & txtTDiscPer.Text.ToString
                            Try
                                oSQL.Run.InsertCommand(mxTable, mxFields, mxValues, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            End Try

                        End If

                    End If
                Case 3
                    Dim myMFGcode As String = ""
                    ' The manufacturer is looked up from the current item first, because the
                    ' manufacturer chart is keyed by vendor and manufacturer rather than by item.
                    myMFGcode = oSQL.Run.GetValue("SELECT mfgGUID FROM Items WHERE ItemGUID = " & oLIB.Strings.ToSave(obs1.Current("ItemGUID").ToString), eConnString.BussinessOrData)

                    Dim cc As Object = oSQL.Run.GetValue("SELECT count(customerguid) FROM mfg_discount WHERE customerguid= " & _myVendorID.ToString & " AND mfgGUID = " & oLIB.Strings.ToSave(myMFGcode), eConnString.BussinessOrData)
                    If Not (cc Is Nothing) Then
                        If cc > 0 Then
                            'update sql
                            Dim oUSQL As New sUpdateSQL
                            With oUSQL
                                .TABLEc = "mfg_discount"
                                .SETc = oLIB.GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)
                                .WHEREc = "customerguid= " & _myVendorID.ToString & " AND mfgGUID = " & oLIB.Strings.ToSave(myMFGcode)
                            End With

                            Try
                                oSQL.Run.UpdateCommand(oUSQL.GetSql())
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            End Try
                        Else
                            'Insert sql
                            Dim mxTable As String = "mfg_discount"
                            Dim mxFields As String = "customerguid,mfgGUID,TradeDiscPercent"
                            Dim mxValues As String = _myVendorID.ToString & "," & oLIB.Strings.ToSave(myMFGcode) & "," & txtTDiscPer.Text.ToString
                            Try
                                oSQL.Run.InsertCommand(mxTable, mxFields, mxValues, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            End Try

                        End If
                    End If

                Case 4
                    Dim myCount As Integer
                    ' GetValueCount counts trade_discount rows for this vendor. Any count above
                    ' zero leads to an update of every row for the vendor.
                    myCount = oSQL.Run.GetValueCount("trade_discount", "customerguid", _myVendorID)
                    If myCount > 0 Then
                        'update sql
                        Dim oUSQL As New sUpdateSQL
                        With oUSQL
                            .TABLEc = "trade_discount"
                            .SETc = oLIB.GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)
                            .WHEREc = "customerguid= " & _myVendorID.ToString
                        End With

                        Try
                            oSQL.Run.UpdateCommand(oUSQL.GetSql())
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                        End Try
                    Else
                        'Insert sql
                        Dim mxTable As String = "trade_discount"
                        Dim mxFields As String = "customerguid,TradeDiscPercent"
                        Dim mxValues As String = _myVendorID.ToString & "," & txtTDiscPer.Text.ToString
                        Try
                            oSQL.Run.InsertCommand(mxTable, mxFields, mxValues, eConnString.BussinessOrData)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                        End Try
                    End If
                Case Else

            End Select
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the item discount percentage to item_discount, keyed by vendor and item. Only
    ''' myItemDisc 2 writes anything. The update-or-insert steps match case 2 of
    ''' InsertUpdateTradeDiscChart but use the idiscPercent column.
    ''' </summary>
    Private Sub InsertUpdateItemDiscChart()

        Try
            Select Case myItemDisc
                Case 1

                Case 2
                    Dim cc As Object = oSQL.Run.GetValue("SELECT count(customerguid) FROM item_discount WHERE customerguid= " & _myVendorID.ToString & " AND ItemGUID = " & oLIB.Strings.ToSave(obs1.Current("ItemGUID").ToString), eConnString.BussinessOrData)
                    If Not (cc Is Nothing) Then
                        If cc > 0 Then
                            'update sql
                            Dim oUSQL As New sUpdateSQL
                            With oUSQL
                                .TABLEc = "item_discount"
                                .SETc = oLIB.GetExpr("idiscPercent", txtIDiscPer.Text.ToString, eDataType.Numeric)
                                .WHEREc = "customerguid= " & _myVendorID.ToString & " AND ItemGUID = " & oLIB.Strings.ToSave(obs1.Current("ItemGUID").ToString)
                            End With

                            Try
                                oSQL.Run.UpdateCommand(oUSQL.GetSql())
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            End Try
                        Else
                            'Insert sql
                            Dim mxTable As String = "item_discount"
                            Dim mxFields As String = "customerguid,itemGUID,idiscPercent"
                            Dim mxValues As String = _myVendorID.ToString & "," & oLIB.Strings.ToSave(obs1.Current("ItemGUID").ToString) & "," & txtIDiscPer.Text.ToString
                            Try
                                oSQL.Run.InsertCommand(mxTable, mxFields, mxValues, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            End Try

                        End If

                    End If
            End Select
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmPurRetuTranWholesaleGST_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' IfPageOpen becomes True only once the form is first displayed.
        IfPageOpen = True
    End Sub

    ''' <summary>
    ''' After a cancel, Esc is mapped back to the exit button, oAEM1 is allowed to cancel by Esc,
    ''' and focus goes to Add so the next entry can start.
    ''' </summary>
    Private Sub oAEM1_AfterReadyDataOnCancel() Handles oAEM1.AfterReadyDataOnCancel
        Try
            Me.CancelButton = Me.btnExit
            oAEM1.CancelByEsc = True
            Me.btnAdd.Select()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the item list in purchase-return mode, starting from the item remembered in
    ''' tmpPrevItem. It returns the list's myChoice after disposing the dialog. If an exception is
    ''' caught, the function returns the Integer default of 0.
    ''' </summary>
    Private Function ShowItemList() As Integer
        Try
            Dim hc As New frmItemListGrid
            hc.myEntryMode = "Purchase Return"
            hc.myPrevItem = tmpPrevItem
            hc.ShowDialog()
            hc.Dispose()
            Return hc.myChoice
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

    Private Sub cboTaxPercent_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTaxPercent.Validated
        Try
            ' Copies the parsed tax percentage and recalculates at once, so a changed rate shows
            ' in the totals without another edit.
            TxtTaxPercent.Text = Val(CType(cboTaxPercent, Windows.Forms.ComboBox).Text)
            koto()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' When quantity validates, focus moves to the bill rate. The event is never cancelled, so any
    ''' quantity is accepted.
    ''' </summary>
    Private Sub txtQty_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtQty.Validating
        Me.txtBillRate.Focus()
    End Sub

    Private Sub oAEM1_BeforeAdd(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        ' Without the add-purchase-return right the add is cancelled. The previous item is still
        ' recorded below, because that step does not depend on the check.
        If Not LocalUsrRole.AddPurchaseReturn Then
            MessageBox.Show("You are not authorised to add purchase return")
            e.Cancel = True
        End If
        ' The current row's ItemID is kept in tmpPrevItem so ShowItemList can start from it. With
        ' no rows, the earlier value stays.
        If obs.Count > 0 Then
            tmpPrevItem = obs.Current("ItemID")
        End If
    End Sub

    Private Sub oAEM1_BeforeDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        ' Without the delete-purchase-return right the delete is cancelled. Otherwise the event
        ' passes through unchanged.
        If Not LocalUsrRole.DeletePurchaseReturn Then
            MessageBox.Show("You are not authorised to delete purchase return")
            e.Cancel = True
        Else
        End If
    End Sub

End Class
End Namespace
