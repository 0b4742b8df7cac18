' Recalculates the amounts of one sales line in the GST trading entry form and saves trade
' discount chart entries. Almost every input's Validated event calls koto, which rebuilds the
' bill, discount, taxable, tax, cess, net, gross and profit figures from the current field values
' and the sales settings in oOPTION1. The N key handlers convert a tax-inclusive rate or a
' discount amount before that recalculation runs. Discounts are held as negative numbers, so plain
' addition nets them off. InsertUpdateTradeDiscChart writes the current trade discount percentage
' to one of three chart tables, chosen by myTradeDisc.
Imports System.Data.SqlClient
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.oLIB
Imports HisabSys.Controls
Imports DevExpress.XtraEditors

Imports CrystalDecisions.CrystalReports.Engine

Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns

Namespace HisabGST
Partial Public Class GaldatecGeneralTradingGST
    Inherits HisabSys.oFormBase

	Private Sub txtBillRate_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtBillRate.KeyDown
		Try

			' Pressing N treats the typed rate as tax-inclusive and strips GST and cess out of it.
			' The discounts are zeroed first so that the recalculation starts from the bare rate.
			If e.KeyCode = Keys.N Then
				txtMyBatch.Focus()
				txtIDiscPer.Text = 0
				txtTDiscPer.Text = 0
				TxtExtraDiscount.Text = 0
				' Example: a rate of 118 with 18% tax and 0% cess gives 118*100/118 = 100.
				txtBillRate.Text = (((txtBillRate.Value * 100) / (100 + TxtTaxPercent.Value + txtCessPercent.Value)))
				' The rate text has been replaced in code, so Validated may not fire for it. koto
				' is therefore called directly to refresh every dependent amount.
				koto()
				Exit Sub
			End If

		Catch ex As Exception
			HisabError.clsCommon.ShowError(ex)
		End Try

	End Sub

	Private Sub txtIDiscPer_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtIDiscPer.KeyDown
		Try
			' Pressing N reinterprets the value typed into the item discount percent box as a
			' money amount and turns it into a percentage of the line value.
			If e.KeyCode = Keys.N Then
				' All three values must be positive. This avoids dividing by a zero line value and
				' stops an already negative percentage, as koto stores it, from being converted
				' again.
				If txtIDiscPer.Value > 0 And txtBillRate.Value > 0 And txtQty.Value > 0 Then
					' Example: an amount of 50 on a rate of 100 and a quantity of 5 gives
					' 50*100/500 = 10%. koto later flips this to -10 when the field validates.
					txtIDiscPer.Text = ((txtIDiscPer.Value * 100) / (txtBillRate.Value * txtQty.Value))
					' Puts the caret at the end of the new text before focus moves on to the trade
					' discount field.
					txtIDiscPer.Select(Len(txtIDiscPer.Text), 0)
					txtTDiscPer.Focus()
					Exit Sub
				End If
			End If
		Catch ex As Exception
			HisabError.clsCommon.ShowError(ex)
		End Try
	End Sub

	''' <summary>
	''' One handler covers every input that affects the line totals. Leaving any of these controls
	''' with a validated value triggers a full recalculation.
	''' </summary>
	Private Sub txtQty_Validated(sender As Object, e As EventArgs) Handles cboTaxPercent.Validated, txtTdiscAmt.Validated, TxtExtraDiscount.Validated, txtTDiscPer.Validated, txtIDiscPer.Validated, txtFree.Validated, txtQty.Validated, txtMrpAll.Validated, txtBillRate.Validated, txtTotQty.Validated, txtNccdPercent.Validated, txtTaxSuff.Validated, txtCessPercent.Validated, txtAddlCessRt.Validated
		koto()
	End Sub
	''' <summary>
	''' Rebuilds every computed field of the current line in a fixed order. Each later step reads
	''' the text boxes written by earlier steps, so reordering them changes the results.
	''' </summary>
	Private Sub koto()
		' Nothing is computed until both binding sources hold a row. obs1.Current must supply
		' "ConversionRatio" and "hID" for the MRP and cess lookups further down.
		If obs.Count > 0 And obs1.Count > 0 Then
			Try
				TxtTaxPercent.Text = Val(cboTaxPercent.Text)
				' The total quantity includes free goods. The bill amount below uses only the
				' charged quantity.
				txtTotQty.Text = txtQty.Value + txtFree.Value

				txtBillAmount.Text = txtQty.Value * txtBillRate.Value
				' A positive percentage is negated so that the discount amount comes out negative
				' and adds into totals as a reduction. A value that is already negative is used as
				' it is.
				If txtIDiscPer.Value > 0 Then
					txtIDiscPer.Text = (-1 * txtIDiscPer.Value)
					txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
				Else
					txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
				End If
				' When this option is set, the trade discount is applied to the bill amount after
				' the item discount. Example: bill 1000, item discount -10% gives -100, and trade
				' discount 5% gives -5*900*0.01 = -45.
				If oOPTION1.TradeDisAfterIdisSales Then
					If txtTDiscPer.Value > 0 Then
						txtTDiscPer.Text = (-1 * txtTDiscPer.Value)
						txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01
					Else
						txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01
					End If
				Else
					' Without that option, the trade discount is figured on the full bill amount,
					' independently of the item discount.
					If txtTDiscPer.Value > 0 Then
						txtTDiscPer.Text = (-1 * txtTDiscPer.Value)
						txtTdiscAmt.Text = (txtTDiscPer.Value * txtBillAmount.Value) * 0.01
					Else
						txtTdiscAmt.Text = (txtTDiscPer.Value * txtBillAmount.Value) * 0.01
					End If

				End If

				' The extra discount is a flat amount with the same sign rule. A negative entry is
				' kept, and zero is written back as 0.
				If TxtExtraDiscount.Value > 0 Then
					TxtExtraDiscount.Text = -1 * TxtExtraDiscount.Value
				ElseIf TxtExtraDiscount.Value = 0 Then
					TxtExtraDiscount.Text = 0
				End If

				' The total discount is the sum of three values that are negative or zero.
				txtTotDiscAmt.Text = txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value

                ' NCCD is a percentage of the bill amount. A negative percentage leaves the
                ' previous amount untouched.
                If txtNccdPercent.Value > 0 Then
                    txtNccdAmt.Text = (txtNccdPercent.Value * txtBillAmount.Value) * 0.01
                ElseIf txtNccdPercent.Value = 0 Then
                    txtNccdAmt.Text = 0
                End If

				' Tax type 0 bases the taxable value on the billed rate. Tax type 1 bases it on
				' MRP. The options then decide whether discounts are deducted and whether free
				' quantity is taxed.
				If oOPTION1.SaleTaxType = 0 Then

					If oOPTION1.TaxAfterDiscSales Then

						If oOPTION1.TaxonFreeSales Then
							' Adding the negative discounts lowers the taxable value. NCCD and the
							' tax surcharge field are added on top of it.
							TxtTaxableAmt.Text = ((txtTotQty.Value * txtBillRate.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value)
						Else
							TxtTaxableAmt.Text = ((txtQty.Value * txtBillRate.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value)
						End If

					Else
						If oOPTION1.TaxonFreeSales Then
							TxtTaxableAmt.Text = ((txtTotQty.Value * txtBillRate.Value) + txtNccdAmt.Value + txtTaxSuff.Value)
						Else
							TxtTaxableAmt.Text = ((txtQty.Value * txtBillRate.Value) + txtNccdAmt.Value + txtTaxSuff.Value)
						End If

					End If

					txtTaxAmt.Text = ((TxtTaxableAmt.Value * TxtTaxPercent.Value * 0.01))

                ElseIf oOPTION1.SaleTaxType = 1 Then
                    If oOPTION1.TaxAfterDiscSales Then
                        ' On an MRP basis, a zero MRP leaves the taxable amount as it was from the
                        ' last calculation. The tax below is then recomputed on that stale value.
                        If txtMrpAll.Value > 0 Then
                            If oOPTION1.TaxonFreeSales Then
                                ' MRP is divided by the unit conversion ratio to get a per-unit
                                ' price. Example: an MRP of 120 with ratio 12 and quantity 6 gives
                                ' 10*6 = 60, before discounts.
                                TxtTaxableAmt.Text = (((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtTotQty.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value)
                            Else
                                TxtTaxableAmt.Text = (((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtQty.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value)
                            End If
                        End If
                    Else
                        If txtMrpAll.Value > 0 Then
                            If oOPTION1.TaxonFreeSales Then
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtTotQty.Value)
                            Else
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtQty.Value)
                            End If
                        End If
                    End If

                    txtTaxAmt.Text = ((TxtTaxableAmt.Value * TxtTaxPercent.Value * 0.01))
				End If

				' The item's YN1 flag in ItemDetails chooses the cess base. When true, cess is on
				' the MRP value of the charged quantity, excluding free goods. Otherwise, or when
				' no flag row is returned, cess is on the taxable amount.
				If txtCessPercent.Value > 0 Then
					Dim qCess = oSQL.Run.GetValue("SELECT YN1 FROM ItemDetails WHERE itemID = " + obs1.Current("hID").ToString, eConnString.BussinessOrData)
					If qCess IsNot Nothing Then
						If qCess = True Then
							Dim GrossAmt As Decimal = 0
							' If the flag is set and the MRP is zero, the cess amount keeps its
							' previous value.
							If txtMrpAll.Value > 0 Then
								GrossAmt = ((txtMrpAll.Value / obs1.Current("ConversionRatio")) * txtQty.Value)
								txtCessAmt.Text = ((txtCessPercent.Value * GrossAmt) * 0.01)
							End If
						Else
							txtCessAmt.Text = (txtCessPercent.Value * TxtTaxableAmt.Value) * 0.01
						End If
					Else
						txtCessAmt.Text = (txtCessPercent.Value * TxtTaxableAmt.Value) * 0.01
					End If
				ElseIf txtCessPercent.Value = 0 Then
					txtCessAmt.Text = 0
				End If

                ' The additional cess basis comes from the item's AddlCessOn column. "Per Main
                ' Unit" or "Per Alt Unit" makes it a fixed rate times quantity. Any other
                ' non-blank value makes it a percentage of the bill amount. A blank value leaves
                ' the amount unchanged.
                If txtAddlCessRt.Value > 0 Then
                    Dim oCessType = oSQL.Run.GetValue("SELECT AddlCessOn FROM items WHERE hID= " + obs1.Current("hID").ToString, eConnString.BussinessOrData)

                    If oCessType.ToString.Trim <> "" Then
                        If oCessType.ToString.Trim = "Per Main Unit" Or oCessType = "Per Alt Unit" Then
                            txtAddlCessAmt.Text = (txtAddlCessRt.Value * txtQty.Value)
                        Else
                            txtAddlCessAmt.Text = (txtAddlCessRt.Value * txtBillAmount.Value) * 0.01
                        End If
                    End If
                Else
                    txtAddlCessAmt.Text = 0
                End If

                ' The net amount adds the bill, the tax, the cesses and the charges, and the
                ' negative discount total brings it down.
                txtNetAmt.Text = (txtBillAmount.Value + txtTaxAmt.Value + txtTotDiscAmt.Value + txtCessAmt.Value + txtAddlCessAmt.Value + txtNccdAmt.Value + txtTaxSuff.Value)
				' Both net and total quantity are checked, so the net rate is 0 rather than a
				' division by zero when there is no quantity.
				If txtNetAmt.Value <> 0 And txtTotQty.Value <> 0 Then
					txtNetRate.Text = ((txtNetAmt.Value / txtTotQty.Value))
				Else
					txtNetRate.Text = 0
				End If

				' Under tax type 0, gross is the net with tax and both cesses removed, so it still
				' includes NCCD and the surcharge. Under tax type 1, gross equals net.
				If oOPTION1.SaleTaxType = 0 Then
					txtGrossAmt.Text = (txtNetAmt.Value - txtTaxAmt.Value - txtCessAmt.Value - txtAddlCessAmt.Value)
				ElseIf oOPTION1.SaleTaxType = 1 Then
					txtGrossAmt.Text = txtNetAmt.Value
				End If

				' If neither branch applies, for example with zero quantity, the net trade rate
				' keeps its earlier value. The profit on the next line then uses that value.
				If oOPTION1.SaleTaxType = 0 And txtGrossAmt.Value <> 0 And txtTotQty.Value <> 0 Then
					txtNetTradeRate.Text = ((txtGrossAmt.Value / txtTotQty.Value))
				ElseIf oOPTION1.SaleTaxType = 1 And txtNetAmt.Value <> 0 And txtTotQty.Value <> 0 Then
					txtNetTradeRate.Text = ((txtNetAmt.Value / txtTotQty.Value))
				End If

				' Profit is the margin per unit over the purchase rate in TxtPrate, multiplied by
				' the total quantity including free goods.
				txtGrossProfit.Text = (txtNetTradeRate.Value - TxtPrate.Value) * txtTotQty.Value
				' The running total adds this line's new net and subtracts the value the line had
				' before editing. This way a line being edited replaces its old share instead of
				' being counted twice.
				txtTotNet.Text = lnTotNetAmount + txtNetAmt.Value - lnTotNetAmountBeforeEdit
                ' The purchase rate is grossed up by the current tax percentage. Example: 100 at
                ' 18% gives 118.
                TxtNetPurchaseRate.Text = CDbl(TxtPrate.Value) + (CDbl(TxtPrate.Value) * CDbl(TxtTaxPercent.Text) * 0.01)

            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
		End If
	End Sub

    Private Sub txtProductName_KeyDown(sender As Object, e As KeyEventArgs) Handles txtProductName.KeyDown
        Try
            ' F4 opens the item master modally. The form is faded to near transparency while the
            ' dialog is open, then restored and refocused.
            If e.KeyCode = Keys.F4 Then
                Me.Opacity = 0.1
                Dim itemScreen As Integer = oOPTION1.ItemScreen
                Dim ofrm As New frmItems1
                ofrm.ShowDialog()
                ofrm.Dispose()
                ofrm = Nothing
                Me.Opacity = 1.0
                Me.Focus()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the item master on the item of the current obs row when there is one. Otherwise the
    ''' dialog starts with no preset item.
    ''' </summary>
    Private Sub btnItem_Click1(sender As Object, e As EventArgs) Handles btnItem.Click
        Dim myItemID As Integer = 0
        If obs.Count > 0 Then
            myItemID = obs.Current("itemID")
        Else
            myItemID = 0
        End If

        Try
            Dim frmx As New frmItems1
            ' A zero id leaves myItemid at whatever default the item form has.
            If myItemID > 0 Then
                frmx.myItemid = myItemID
            End If

            frmx.ShowDialog()
            frmx.Dispose()
            frmx = Nothing
            Me.Focus()
            Me.Refresh()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try


    End Sub

    ''' <summary>
    ''' Saves the current trade discount percentage as a remembered rate for the customer. Users
    ''' without the EditDiscountChart right are skipped silently.
    ''' </summary>
    Private Sub InsertUpdateTradeDiscChart()
        If LocalUsrRole.EditDiscountChart = False Then Exit Sub
        Try
            ' myTradeDisc picks the scope. 1 saves nothing, 2 saves per customer and item, 3 per
            ' customer and manufacturer, and 4 per customer alone.
            Select Case myTradeDisc
                Case 1
                Case 2
                    ' Counts the existing rows for this customer and item, so the same pair gets
                    ' updated rather than inserted twice.
                    Dim myCount = oSQL.Run.GetValue("SELECT count(customerid) FROM item_discount WHERE customerid= " + _myCustomerID.ToString + " AND itemID = " + obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    If myCount IsNot Nothing Then
                        If myCount > 0 Then
                            Dim uSQL As New HisabSys.sUpdateSQL
                            With uSQL
                                .TABLEc = "item_discount"
                                ' The text of the percentage field is stored as it stands. After
                                ' koto this is a negative number for any discount entered as
                                ' positive.
                                .SETc = GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)
                                .WHEREc = "customerid= " + _myCustomerID.ToString + " AND ItemID = " + obs1.Current("hID").ToString
                            End With
                            Try
                                oSQL.Run.UpdateCommand(uSQL.GetSql)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " + vbCrLf + ex.StackTrace)
                            Finally

                            End Try
                        Else
                            Dim myTable As String = "item_discount"
                            Dim myColumn As String = "customerid,itemID,TradeDiscPercent"
                            Dim myValue As String = _myCustomerID.ToString + "," + obs1.Current("hID").ToString + "," + txtTDiscPer.Text.ToString
                            Try
                                oSQL.Run.InsertCommand(myTable, myColumn, myValue, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " + vbCrLf + ex.StackTrace)
                            Finally
                            End Try
                        End If
                    End If
                Case 3
                    Dim mfgID As Integer = 0
                    ' The manufacturer is looked up from the item, so one chart row covers every
                    ' item from that maker for this customer.
                    mfgID = oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " + obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    Dim myCount = oSQL.Run.GetValue("SELECT count(customerid) FROM mfg_discount WHERE customerid= " + _myCustomerID.ToString + " AND mfgID = " + mfgID.ToString, eConnString.BussinessOrData)
                    If myCount IsNot Nothing Then
                        If myCount > 0 Then
                            Dim uSQL As New HisabSys.sUpdateSQL
                            With uSQL
                                .TABLEc = "mfg_discount"
                                .SETc = GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)
                                .WHEREc = "customerid= " + _myCustomerID.ToString + " AND mfgID = " + mfgID.ToString
                            End With
                            Try
                                oSQL.Run.UpdateCommand(uSQL.GetSql)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " + vbCrLf + ex.StackTrace)
                            Finally

                            End Try
                        Else
                            Dim myTable As String = "mfg_discount"
                            Dim myColumn As String = "customerid,mfgID,TradeDiscPercent"
                            Dim myValue As String = _myCustomerID.ToString + "," + mfgID.ToString + "," + txtTDiscPer.Text.ToString
                            Try
                                oSQL.Run.InsertCommand(myTable, myColumn, myValue, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " + vbCrLf + ex.StackTrace)
                            Finally
                            End Try
                        End If
                    End If
                Case 4
                    ' One row per customer holds the flat trade discount that applies to all of
                    ' that customer's items.
                    Dim myCount = oSQL.Run.GetValue("SELECT count(customerid) FROM trade_discount WHERE customerid= " + _myCustomerID.ToString, eConnString.BussinessOrData)
                    ' Unlike cases 2 and 3, the count is used without a Nothing check before the
                    ' update-or-insert choice.
                    If myCount > 0 Then
                        Dim uSQL As New HisabSys.sUpdateSQL
                        With uSQL
                            .TABLEc = "trade_discount"
                            .SETc = GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)
                            .WHEREc = "customerid= " + _myCustomerID.ToString
                        End With
                        Try
                            oSQL.Run.UpdateCommand(uSQL.GetSql)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            MessageBox.Show("Stack Trace: " + vbCrLf + ex.StackTrace)
                        Finally

                        End Try
                    Else
                        Dim myTable As String = "trade_discount"
                        Dim myColumn As String = "customerid,TradeDiscPercent"
                        Dim myValue As String = _myCustomerID.ToString + "," + txtTDiscPer.Text.ToString
                        Try
                            oSQL.Run.InsertCommand(myTable, myColumn, myValue, eConnString.BussinessOrData)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            MessageBox.Show("Stack Trace: " + vbCrLf + ex.StackTrace)
                        Finally
                        End Try
                    End If
            End Select
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

End Class
End Namespace
