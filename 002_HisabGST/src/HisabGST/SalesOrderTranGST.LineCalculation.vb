' Recalculates the amounts of a single sales-order line from its quantity, rate, discount, duty
' and tax fields, and saves the trade and item discount percentages back to per-customer discount
' charts. It also opens the item master screen and, when the form is shown, loads the customer's
' credit figures and binds the item and order-line data. koto reads the current rows of obs and
' obs1, so the Shown handler's binding of obs1 to the chosen item has to happen before a
' recalculation can use ConversionRatio or hID. Discount percentages are stored negative in their
' text boxes, so every discount amount is negative and is added, not subtracted, in the totals.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.eConnString
Imports HisabSys.sUpdateSQL
Imports HisabSys.oLIB
Imports HisabSys.oGlobal
Imports HisabSys.ModuleMain
Imports HisabSys.MyError

Namespace HisabGST
Partial Public Class SalesOrderTranGST
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Rebuilds every derived amount of the line in a fixed order: bill amount, discounts, NCCD,
    ''' taxable amount and tax, cess, additional cess, net amount, then rates. Later steps read the
    ''' text boxes written by earlier steps, so the order matters.
    ''' </summary>
    Private Sub koto()


        ' Needs both an order row and an item row, because later steps read ConversionRatio and
        ' hID from obs1.Current; without them nothing is recalculated.
        If obs.Count > 0 And obs1.Count > 0 Then
            Try

                TxtTaxPercent.Text = Val(cboTaxPercent.Text)
                ' Total quantity counts free units, but the bill amount on the next line charges
                ' only the paid quantity.
                txtTotQty.Text = txtQty.Value + txtFree.Value
                txtBillAmount.Text = txtQty.Value * txtBillRate.Value

                '--Total  Discount ___________________

                If txtIDiscPer.Value > 0 Then
                    ' A positive entry is flipped so the discount is held as a negative percent;
                    ' for 10% on a bill of 1000 the amount becomes -10 * 1000 * 0.01 = -100. A
                    ' percent already negative is kept and gives the same negative amount.
                    txtIDiscPer.Text = -1 * txtIDiscPer.Value
                    txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * CDbl(0.01)
                Else
                    txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * CDbl(0.01)
                End If

                ' Chooses the base for the trade discount: after the item discount it is the bill
                ' plus the (negative) item discount, otherwise the plain bill amount.
                If oOPTION1.TradeDisAfterIdisSales = True Then
                    If txtTDiscPer.Value > 0 Then
                        txtTDiscPer.Text = -1 * txtTDiscPer.Value
                        ' With bill 1000, item discount -100 and trade 5%, the base is 900 and the
                        ' trade discount is -5 * 900 * 0.01 = -45; on the other branch it would be
                        ' -50.
                        txtTdiscAmt.Text = ((txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * CDbl(0.01))
                    Else
                        txtTdiscAmt.Text = ((txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * CDbl(0.01))
                    End If
                Else
                    If txtTDiscPer.Value > 0 Then
                        txtTDiscPer.Text = -1 * txtTDiscPer.Value
                        txtTdiscAmt.Text = (txtTDiscPer.Value * txtBillAmount.Value) * CDbl(0.01)

                    Else
                        txtTdiscAmt.Text = (txtTDiscPer.Value * txtBillAmount.Value) * CDbl(0.01)
                    End If
                End If


                ' The extra discount is an amount, not a percent, and is made negative like the
                ' others so the sum on the next line is the total (negative) discount.
                If TxtExtraDiscount.Value > 0 Then
                    TxtExtraDiscount.Text = -1 * TxtExtraDiscount.Value
                ElseIf TxtExtraDiscount.Value = 0 Then
                    TxtExtraDiscount.Text = 0
                End If

                txtTotDiscAmt.Text = txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value


                ' NCCD is a percentage of the bill amount; it is recomputed here only for a zero
                ' or positive percent.
                If txtNccdPercent.Value > 0 Then
                    txtNccdAmt.Text = (txtNccdPercent.Value * txtBillAmount.Value) * CDbl(0.01)
                ElseIf txtNccdPercent.Value = 0 Then
                    txtNccdAmt.Text = 0
                End If


                '<-- ****************** Tax Calculationn **************** -->
                If oOPTION1.SaleTaxType = 0 Then
                    ' SaleTaxType 0 taxes the selling rate. With TaxAfterDiscSales the negative
                    ' discounts reduce the base, and TaxonFreeSales picks total quantity instead
                    ' of paid quantity; NCCD and txtTaxSuff are always added.
                    If oOPTION1.TaxAfterDiscSales = True Then
                        If oOPTION1.TaxonFreeSales = True Then
                            ' Example: 12 total units at rate 100 with discounts -145 and no NCCD
                            ' or txtTaxSuff gives a taxable amount of 1200 - 145 = 1055.
                            TxtTaxableAmt.Text = (txtTotQty.Value * txtBillRate.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        Else
                            'TaxOn Paid Quanatity
                            TxtTaxableAmt.Text = (txtQty.Value * txtBillRate.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        End If
                    Else
                        If oOPTION1.TaxonFreeSales = True Then
                            'TaxOn Total Quanatity
                            TxtTaxableAmt.Text = (txtTotQty.Value * txtBillRate.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        Else
                            'TaxOn Paid Quanatity
                            TxtTaxableAmt.Text = (txtQty.Value * txtBillRate.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                        End If
                    End If

                    ' The tax is the taxable amount times the percent copied from cboTaxPercent at
                    ' the start; 1055 at 12% gives 126.6.
                    txtTaxAmt.Text = (TxtTaxableAmt.Value * TxtTaxPercent.Value) * CDbl(0.01)
                ElseIf oOPTION1.SaleTaxType = 1 Then
                    '-------------------------TaxMrp Items---------------------------
                    TxtTaxableAmt.Text = 0
                    ' SaleTaxType 1 taxes on MRP. The MRP is divided by the item's ConversionRatio
                    ' to get a per-unit MRP before it is multiplied by the quantity.
                    If oOPTION1.TaxAfterDiscSales = True Then
                        ' With an MRP of zero the taxable amount is not recomputed and stays at
                        ' zero, so the tax below is zero as well.
                        If txtMrpAll.Value > 0 Then
                            If oOPTION1.TaxonFreeSales = True Then
                                ' With MRP 120, ConversionRatio 12 and 10 total units, the MRP
                                ' part is (120 / 12) * 10 = 100, to which the negative discounts,
                                ' NCCD and txtTaxSuff are added.
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / Me.obs1.Current("ConversionRatio")) * txtTotQty.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                            Else
                                'TaxOn Paid Quanatity
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / Me.obs1.Current("ConversionRatio")) * txtQty.Value) + (txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value) + txtNccdAmt.Value + txtTaxSuff.Value
                            End If
                        End If
                    Else
                        If txtMrpAll.Value > 0 Then
                            If oOPTION1.TaxonFreeSales = True Then
                                'TaxOn Total Quanatity
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / Me.obs1.Current("ConversionRatio")) * txtTotQty.Value)
                            Else
                                'TaxOn Paid Quanatity
                                TxtTaxableAmt.Text = ((txtMrpAll.Value / Me.obs1.Current("ConversionRatio")) * txtQty.Value)
                            End If
                        End If
                    End If
                    ' Same percent formula as the rate-based branch, applied to the MRP-based
                    ' taxable amount.
                    txtTaxAmt.Text = (TxtTaxableAmt.Value * TxtTaxPercent.Value) * CDbl(0.01)
                End If
                ' Cess is a percentage of the taxable amount, not of the bill, so it follows
                ' whichever tax basis was chosen above.
                If txtCessPercent.Value > 0 Then
                    txtCessAmt.Text = (txtCessPercent.Value * TxtTaxableAmt.Value) * CDbl(0.01)
                ElseIf txtCessPercent.Value = 0 Then
                    txtCessAmt.Text = 0
                End If

                ' The basis of the additional cess is read from the item master row for the
                ' current item each time the line is recalculated.
                If txtAddlCessRt.Value > 0 Then
                    Dim oCessType As Object = oSQL.Run.GetValue("SELECT AddlCessOn FROM items WHERE hID= " & Me.obs1.Current("hID").ToString, eConnString.BussinessOrData)

                    ' If the item has no basis set, txtAddlCessAmt is left as it was.
                    If oCessType.ToString.Trim <> "" Then


                        ' Per-unit bases charge the rate as a fixed amount per paid unit, e.g. 2 *
                        ' 10 units = 20; any other basis treats the rate as a percent of the bill
                        ' amount.
                        If oCessType.ToString.Trim = "Per Main Unit" Or oCessType = "Per Alt Unit" Then
                            txtAddlCessAmt.Text = txtAddlCessRt.Value * txtQty.Value
                        Else
                            txtAddlCessAmt.Text = (txtAddlCessRt.Value * txtBillAmount.Value) * CDbl(0.01)
                        End If

                    End If
                Else
                    txtAddlCessAmt.Text = 0
                End If


                '<---------- Last Calculations -->
                txtNetAmt.Text = CDbl(txtBillAmount.Value) + txtTaxAmt.Value + txtTotDiscAmt.Value + txtCessAmt.Value + txtAddlCessAmt.Value + txtNccdAmt.Value + txtTaxSuff.Value

                ' The net amount just above is bill + tax + negative discounts + cess + additional
                ' cess + NCCD + txtTaxSuff. The net rate spreads it over total quantity, so free
                ' units lower the per-unit rate; 1000 over 12 units gives about 83.33.
                If txtNetAmt.Value > 0 And txtTotQty.Value > 0 Then
                    txtNetRate.Text = txtNetAmt.Value / txtTotQty.Value
                Else
                    txtNetRate.Text = 0
                End If

                '-----------------------NTR--------------------------------------
                If oOPTION1.SaleTaxType = 0 Then

                    ' For rate-based tax the gross amount strips tax and both cesses back out of
                    ' the net amount; for MRP-based tax the net amount is used as it stands.
                    txtGrossAmt.Text = (txtNetAmt.Value - txtTaxAmt.Value) - txtCessAmt.Value - txtAddlCessAmt.Value
                ElseIf oOPTION1.SaleTaxType = 1 Then

                    txtGrossAmt.Text = txtNetAmt.Value
                End If


                ' Net trade rate divides gross (rate-based tax) or net (MRP-based tax) by total
                ' quantity. A zero net amount sets it to 0; any other case leaves the previous
                ' value in place.
                If oOPTION1.SaleTaxType = 0 And txtGrossAmt.Value > 0 And txtTotQty.Value > 0 Then
                    txtNetTradeRate.Text = txtGrossAmt.Value / txtTotQty.Value
                ElseIf oOPTION1.SaleTaxType = 1 And txtNetAmt.Value > 0 And txtTotQty.Value > 0 Then
                    txtNetTradeRate.Text = txtNetAmt.Value / txtTotQty.Value
                ElseIf txtNetAmt.Value = 0 Then
                    txtNetTradeRate.Text = 0
                End If
            Catch ex As Exception
                ' Any error in the calculation is reported through MyError and the remaining
                ' fields keep whatever values were written before the failure.
                MyError.ViewSingle(ex)

            End Try
        End If

    End Sub

    ''' <summary>
    ''' F4 in the product name box opens the item master screen as a modal dialog over this form.
    ''' </summary>
    Private Sub txtProductName_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtProductName.KeyDown

        Try


            If e.KeyCode = Keys.F4 Then
                ' The form is made almost transparent while the dialog is open and fully opaque
                ' again after it closes.
                Me.Opacity = 0.1
                Dim lnRecordCount As Integer = oOPTION1.ItemScreen
                '********************NEW SCREEN******************************
                Dim form As New frmItems1
                form.ShowDialog()
                ' The dialog is disposed explicitly, since a form shown with ShowDialog is not
                ' disposed when it closes.
                form.Dispose()
                form = Nothing
                '****************************************
                Me.Opacity = 1
                Me.Focus()


            End If

        Catch ex As Exception
            MyError.ViewSingle(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the item master screen positioned on the item of the current order line, or
    ''' unpositioned when there is no line.
    ''' </summary>
    Private Sub btnItem_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItem.Click

        Dim lnItemID As Integer = 0

        If obs.Count > 0 Then
            lnItemID = obs.Current("itemID")
        Else
            lnItemID = 0
        End If


        Try
            Dim form As New frmItems1

            ' myItemid is set only for a real item id; with no order row the dialog opens without
            ' one.
            If lnItemID > 0 Then form.myItemid = lnItemID

            form.ShowDialog()

            form.Dispose()
            form = Nothing

            Me.Focus()
            Me.Refresh()

        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the line's trade discount percent to one of three per-customer charts, chosen by
    ''' myTradeDisc: 2 per item, 3 per manufacturer, 4 one value per customer. Value 1 and any other
    ''' value write nothing.
    ''' </summary>
    Private Sub InsertUpdateTradeDiscChart()

        ' Users whose role cannot edit discount charts never change the charts.
        If LocalUsrRole.EditDiscountChart = False Then Exit Sub

        Try
            Select Case myTradeDisc
                Case 1
                    Exit Sub
                Case 2
                    Dim exeID As Object
                    ' A count of the existing rows decides between update and insert, so each
                    ' customer and item pair keeps a single row.
                    exeID = oSQL.Run.GetValue(("SELECT count(customerid) FROM item_discount WHERE customerid= " & (Me._myCustomerID.ToString & " AND itemID = " & Me.obs1.Current("hID").ToString)), eConnString.BussinessOrData)
                    If exeID IsNot Nothing Then
                        If exeID > 0 Then
                            Dim cSQL As sUpdateSQL
                            cSQL = New sUpdateSQL

                            cSQL.TABLEc = "item_discount"
                            ' The update stores the text of txtTDiscPer, which koto has already
                            ' made negative for a positive entry, so the chart holds the signed
                            ' value shown on screen.
                            cSQL.SETc = GetExpr("TradeDiscPercent", CObj(txtTDiscPer.Text.ToString), _
                                    eDataType.Numeric)
                            cSQL.WHEREc = ("customerid= " & (Me._myCustomerID.ToString & " AND ItemID = " & Me.obs1.Current("hID").ToString))
                            Try
                                Try
                                    oSQL.Run.UpdateCommand(cSQL.GetSql)

                                Catch ex As Exception
                                    ' Database errors are shown in message boxes and swallowed
                                    ' here, so they never reach the outer MyError handler and the
                                    ' method carries on.
                                    MessageBox.Show(ex.Message)
                                    MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                                End Try
                            Finally

                            End Try
                        Else
                            Dim ctab As String = "item_discount"
                            Dim cColList As String = "customerid,itemID,TradeDiscPercent"
                            ' The insert formats the percent with the invariant culture so the
                            ' decimal separator is always a period in the SQL value list, whatever
                            ' the user's locale.
                            Dim cValList As String = ((Me._myCustomerID.ToString & ("," & (Me.obs1.Current("hID").ToString & ("," & CDec(txtTDiscPer.Value).ToString(System.Globalization.CultureInfo.InvariantCulture))))))
                            Try
                                Try
                                    oSQL.Run.InsertCommand(ctab, cColList, cValList, eConnString.BussinessOrData)


                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                    MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                                End Try
                            Finally

                            End Try
                        End If
                    End If
                ' Manufacturer charts are keyed by the item's mfgID, looked up from Items by the
                ' current item's hID before the row count is taken.
                Case 3
                    Dim nMfgID As Integer = 0
                    nMfgID = CInt(oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " & Me.obs1.Current("hID").ToString, eConnString.BussinessOrData))
                    Dim exeID As Object
                    exeID = oSQL.Run.GetValue("SELECT count(customerid) FROM mfg_discount WHERE customerid= " & Me._myCustomerID.ToString & " AND mfgID = " & nMfgID.ToString, eConnString.BussinessOrData)
                    If exeID IsNot Nothing Then
                        If exeID > 0 Then
                            Dim cSQL As sUpdateSQL
                            cSQL = New sUpdateSQL

                            cSQL.TABLEc = "mfg_discount"
                            cSQL.SETc = GetExpr("TradeDiscPercent", CObj(txtTDiscPer.Text.ToString), _
                                    eDataType.Numeric)
                            cSQL.WHEREc = ("customerid= " & (Me._myCustomerID.ToString & " AND mfgID = " & nMfgID.ToString))
                            Try
                                Try
                                    oSQL.Run.UpdateCommand(cSQL.GetSql)

                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                    MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                                End Try
                            Finally

                            End Try
                        Else
                            Dim ctab As String = "mfg_discount"
                            Dim cColList As String = "customerid,mfgID,TradeDiscPercent"
                            Dim cValList As String = ((Me._myCustomerID.ToString & ("," & (nMfgID.ToString & ("," & CDec(txtTDiscPer.Value).ToString(System.Globalization.CultureInfo.InvariantCulture))))))
                            Try
                                Try
                                    oSQL.Run.InsertCommand(ctab, cColList, cValList, eConnString.BussinessOrData)


                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                    MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                                End Try
                            Finally

                            End Try
                        End If
                    End If
                ' Trade discount chart keyed only by customer, so one percent applies to all of
                ' that customer's items.
                Case 4
                    Dim exeID As Object
                    exeID = oSQL.Run.GetValue("SELECT count(customerid) FROM trade_discount WHERE customerid= " & (Me._myCustomerID.ToString), eConnString.BussinessOrData)
                    If exeID > 0 Then
                        Dim cSQL As sUpdateSQL
                        cSQL = New sUpdateSQL

                        cSQL.TABLEc = "trade_discount"
                        cSQL.SETc = GetExpr("TradeDiscPercent", CObj(txtTDiscPer.Text.ToString), _
                                eDataType.Numeric)
                        cSQL.WHEREc = ("customerid= " & Me._myCustomerID.ToString)
                        Try
                            Try
                                oSQL.Run.UpdateCommand(cSQL.GetSql)

                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            End Try
                        Finally

                        End Try
                    Else
                        Dim ctab As String = "trade_discount"
                        Dim cColList As String = "customerid,TradeDiscPercent"
                        Dim cValList As String = ((Me._myCustomerID.ToString & ("," & CDec(txtTDiscPer.Value).ToString(System.Globalization.CultureInfo.InvariantCulture))))
                        Try
                            Try
                                oSQL.Run.InsertCommand(ctab, cColList, cValList, eConnString.BussinessOrData)


                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            End Try
                        Finally

                        End Try
                    End If
            End Select



        Catch ex As Exception
            MyError.ViewSingle(ex)

        End Try
    End Sub
    ''' <summary>
    ''' Saves the item discount percent to the per-item customer chart when myItemDisc is 2; value 1
    ''' and all other values write nothing.
    ''' </summary>
    Private Sub InsertUpdateItemDiscChart()

        If LocalUsrRole.EditDiscountChart = False Then Exit Sub

        Try
            Select Case myItemDisc
                Case 1
                    Exit Sub
                Case 2
                    Dim exeID As Object
                    exeID = oSQL.Run.GetValue(("SELECT count(customerid) FROM item_discount WHERE customerid= " & (Me._myCustomerID.ToString & " AND itemID = " & Me.obs1.Current("hID").ToString)), eConnString.BussinessOrData)
                    If exeID IsNot Nothing Then
                        If exeID > 0 Then
                            Dim cSQL As sUpdateSQL
                            cSQL = New sUpdateSQL

                            cSQL.TABLEc = "item_discount"
                            ' As with the trade discount, the text of txtIDiscPer is stored,
                            ' carrying the sign koto gave it.
                            cSQL.SETc = GetExpr("idiscPercent", CObj(txtIDiscPer.Text.ToString), _
                                    eDataType.Numeric)
                            cSQL.WHEREc = ("customerid= " & (Me._myCustomerID.ToString & " AND itemID = " & Me.obs1.Current("hID").ToString))
                            Try
                                Try
                                    oSQL.Run.UpdateCommand(cSQL.GetSql)

                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                    MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                                End Try
                            Finally

                            End Try
                        Else
                            Dim ctab As String = "item_discount"
                            Dim cColList As String = "customerid,itemID,idiscPercent"
                            Dim cValList As String = ((Me._myCustomerID.ToString & ("," & (Me.obs1.Current("hID").ToString & ("," & CDec(txtIDiscPer.Value).ToString(System.Globalization.CultureInfo.InvariantCulture))))))
                            Try
                                Try
                                    oSQL.Run.InsertCommand(ctab, cColList, cValList, eConnString.BussinessOrData)


                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                    MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                                End Try
                            Finally

                            End Try
                        End If
                    End If

            End Select

        Catch ex As Exception
            MyError.ViewSingle(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Loads the customer's credit position and binds the item row and the order's line grid when
    ''' the form first appears.
    ''' </summary>
    Private Sub SalesOrderTranGST_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        Try
            ' The limit comes from column N2 of the customer's account details and the present due
            ' from the ledger's net balance.
            lnDueLimit = CDec(oSQL.Run.GetValue("SELECT N2 FROM accDetails WHERE accID= " & _myCustomerID.ToString))
            lnPresentDue = CDec(oSQL.Run.GetValue("SELECT NetBalance FROM AccLedgerList WHERE hID= " & _myCustomerID.ToString))
            ' Available credit is limit minus due; a limit of 5000 with 3200 due leaves 1800.
            lnAvailableLimit = lnDueLimit - lnPresentDue
            ' IsPageOpen is set only when both credit lookups succeed, because a failure jumps to
            ' the catch block first.
            Me.IsPageOpen = True

        Catch ex As Exception
            MyError.ViewSingle(ex)

        End Try

        ' obs1 is bound to the ItemsList row of the current order line's item, which koto and the
        ' chart methods later read through obs1.Current.
        If obs.Count > 0 Then
            obs1.DataSource = oSQL.openQuery(("SELECT * FROM ItemsList WHERE hID = " & Me.obs.Current("itemID").ToString) _
                 , -100)
        Else
            ' A query that matches no rows still binds obs1 to the ItemsList columns, leaving it
            ' with a count of zero so koto does nothing.
            obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0", -100)
        End If

        If obs.Count > 0 Then
            ' The grid lists this order's saved lines, matched by journal GUID and kept in
            ' insertion order by hID.
            DataGridView1.DataSource = oSQL.openQuery(("select ItemNm, totQty, netAmt,hID from SalesOrderItemTran WHERE journalGUID = " & oLIB.Strings.ToSave(Me._myHguid) & " ORDER BY hID") _
                 , eConnString.BussinessOrData, -100)
        Else
            DataGridView1.DataSource = oSQL.openQuery(("select ItemNm, totQty, netAmt,hID from SalesOrderItemTran WHERE 1 = 0") _
                 , eConnString.BussinessOrData, -100)
        End If

    End Sub

End Class
End Namespace
