' Handles deleting and browsing purchase item lines on this form and recomputing their amounts.
' Deletion runs through two oAEM1 events: BeforeDel refuses when no row is current or when other
' ItemTran rows share the item and reference, then OnDel asks for confirmation, deletes the row
' and reloads the grid for the journal in _myHguid. After each navigation the current line's item
' row is loaded into obs1, which tagItems, fillvalueOnNavigation and CalculateTrade read for
' conversion ratio, tax and cess. Edits to amount fields run CalculateTrade before koto, and both
' discount fields remember their value on focus so a discount-type dialog opens only on change.
Imports System.ComponentModel

Namespace HisabGST
Partial Public Class frmPurTranWholesaleGST
    Inherits HisabSys.oFormBase

#Region "Declarations"

#End Region


    ''' <summary>
    ''' Runs before OnDel; setting e.Cancel stops the delete before any confirmation is shown.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        If obs.Count = 0 Then
            MessageBox.Show("No record")
            e.Cancel = True
            Exit Sub
        End If

        ' The current line's reference is kept in myReferance so the next query can look for other
        ' lines carrying it.
        myReferance = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT referance FROM ItemTran WHERE hID = " & obs.Current("hID").ToString)

        ' Counts ItemTran rows other than this one for the same item (obs1's hID) with the same
        ' reference; any match means the reference is still in use, so the delete is refused.
        Dim objResult As Object = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT count(referance) FROM ItemTran WHERE hID <> " & obs.Current("hID").ToString & " AND itemID = " & obs1.Current("hID").ToString & " AND referance = " & HisabSys.oLIB.Strings.ToSave(myReferance))
        If Not objResult Is Nothing Then
            If objResult > 0 Then
                MessageBox.Show("Live transaction present")
                e.Cancel = True
                Exit Sub
            End If
        End If
    End Sub

    Private Sub oAEM1_OnDel(sender As System.Object, e As CancelEventArgs) Handles oAEM1.OnDel
        HisabSys.oLIB.Msg.FontSize = 12
        HisabSys.oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
        ' Any answer other than 1 cancels the delete; only 1 leads to the DELETE.
        If HisabSys.oLIB.Msg.Show("Want to delete this record ?", "Items", 2, 2, 1) <> 1 Then
            e.Cancel = True
        Else
            Dim lstrTable As String
            Dim lstrExpr As String

            lstrTable = "ItemTran"
            ' The filter matches on the current line's hID, so only that ItemTran row is removed.
            lstrExpr = HisabSys.oLIB.GetExpr("hID", obs.Current("hID").ToString, 1)
            HisabSys.DataMaster.oSQL.Run.DeleteCommand(lstrTable, lstrExpr)

        End If
        ' Runs whether the delete was confirmed or cancelled, reloading all lines of the journal
        ' identified by _myHguid in hID order.
        DataGridView1.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & HisabSys.oLIB.Strings.ToSave(_myHguid) & " Order By hID")
        Me.CancelButton = btnExit
        oAEM1.CancelByEsc = True
        btnDelete.Select()
    End Sub

    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies item attributes from obs1 into the entry fields; an exception is shown and the
    ''' remaining fields keep their old values.
    ''' </summary>
    Private Sub tagItems()
        Try
            Me.txtHSN.Text = obs1.Current("hsn").ToString
            lnConversionRatio = obs1.Current("ConversionRatio")
            ' A null cess or NCCD shows as 0 instead of failing on conversion.
            If IsDBNull(obs1.Current("cess")) Then
                Me.txtCessPercent.Text = 0
            Else
                Me.txtCessPercent.Text = obs1.Current("cess")
            End If
            If IsDBNull(obs1.Current("nccd")) Then
                Me.txtNccdPercent.Text = 0
            Else

                Me.txtNccdPercent.Text = obs1.Current("nccd")

            End If

            lblUnit.Text = obs1.Current("UnitSymbol").ToString

            ' Tax percent comes from the item only when VATonPurchase is on; otherwise it is 0.
            If oOPTION1.VATonPurchase Then
                TxtTaxPercent.Text = obs1.Current("taxpercent")
            Else
                TxtTaxPercent.Text = 0
            End If

            cboTaxPercent.SelectedValue = obs1.Current("taxID")
            Dim vrate As Object
            If obs.Count > 0 Then
                ' Previous rate is the newest Purchase entry by journal_dt, keyed on the current
                ' line's hID.
                vrate = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT TOP(1) prate FROM ItemLedgerForSalePurchaseGrid WHERE entryScreen = 'Purchase' AND ItemID = " & obs.Current("hID").ToString & " ORDER BY journal_dt DESC")
            Else
                vrate = Nothing
            End If
            ' When no row is returned the field keeps its old text; an empty value shows as 0.
            If vrate IsNot Nothing Then
                If vrate.ToString.Length > 0 Then
                    txtPreviousRate.Text = vrate
                Else
                    txtPreviousRate.Text = 0
                End If
            End If


            ' Additional cess is copied only when positive, so zero or null leaves the field
            ' unchanged.
            Dim obj As Object = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT AddlCess FROM items WHERE hID = " & obs.Current("hID").ToString)
            If obj IsNot Nothing Then
                If obj > 0 Then
                    txtAddlCessRt.Text = obj
                End If
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps obs1 in step with the current line: fetches the item by itemID, recomputes amounts,
    ''' then totals.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation_1(e As CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then
                obs1.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT hID,nm,hsn,ConversionRatio,SaleUnitID,cess,nccd,purchaseunit,taxpercent,taxID,UnitSymbol,unitID,SaleUnit FROM ItemsList WHERE hID = " & obs.Current("itemID").ToString)
                fillvalueOnNavigation()
                TagTotal()

                If oAEM1.editmode = False Then
                    ' Outside edit mode the grid selection follows the navigator to the same hID.
                    DataGridView1.GoRow("hID", RecNavigator1.IdCur)
                End If

            Else
                ' WHERE 1 = 0 returns the column layout with no rows, so obs1 stays bound but
                ' empty while the totals are zeroed.
                obs1.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT hID,nm,hsn,ConversionRatio,SaleUnitID,cess,nccd,purchaseunit,taxpercent,taxID,UnitSymbol,unitID,SaleUnit FROM ItemsList WHERE 1 = 0")
                txtTotMRP.Text = 0
                txtTotTrade.Text = 0
                txtTotNet.Text = 0
                txtTotTax.Text = 0
                txtTotAddition.Text = 0
                txtTotDisc.Text = 0
                txtBillAmount.Text = 0
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)


        End Try

    End Sub
    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Try
            ' RowIndex -1 is the header row, which has no line to open.
            If e.RowIndex = -1 Then Exit Sub
            Dim xID = DataGridView1.CurrentRow.Cells("hID").Value
            If xID > 0 Then
                Me.RecNavigator1.GotoID(xID)
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Discount percentages are kept negative, so each discount amount is negative and sums
    ''' directly into the total. Example: qty 10 at rate 50 gives bill 500; item discount 5 becomes
    ''' -5 and its amount -25.
    ''' </summary>
    Private Sub fillvalueOnNavigation()
        Try
            txtBillAmount.Text = txtQty.Value * txtBillRate.Value

            If txtIDiscPer.Value > 0 Then
                ' A positive entry is flipped to negative and read back through Value for the
                ' amount.
                txtIDiscPer.Text = -1 * txtIDiscPer.Value
                txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
            Else
                txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
            End If

            ' With TradeDisAfterIdisPurchase on, trade discount applies after item discount:
            ' continuing the example, 2% gives -2 × (500 - 25) / 100 = -9.5; otherwise -2% of 500
            ' = -10.
            If oOPTION1.TradeDisAfterIdisPurchase = True Then
                If txtTDiscPer.Value > 0 Then
                    txtTDiscPer.Text = -1 * txtTDiscPer.Value
                    txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) / 100
                Else
                    txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) / 100
                End If
            Else
                If txtTDiscPer.Value > 0 Then
                    txtTDiscPer.Text = -1 * txtTDiscPer.Value
                    txtTdiscAmt.Text = (txtTDiscPer.Value * txtBillAmount.Value) * 0.01
                Else
                    txtTdiscAmt.Text = (txtTDiscPer.Value * txtBillAmount.Value) * 0.01
                End If
            End If


            ' Special discount is an amount, not a percent, and is added as entered.
            txtTotDiscAmt.Text = txtIDiscAmt.Value + txtTdiscAmt.Value + txtSplDiscAmt.Value

            ' Sale quantity is total quantity times the conversion ratio, e.g. 4 × 12 = 48;
            ' skipped when no item row is loaded or quantity is zero.
            If obs1.Count > 0 And txtTotQty.Value > 0 Then
                txtSaleQty.Text = txtTotQty.Value * obs1.Current("ConversionRatio")
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub txtBillRate_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBillRate.KeyDown
        Try
            ' Pressing N treats the bill rate as tax-inclusive and strips the tax: 118 at 18%
            ' becomes 118 × 100 / 118 = 100.
            If e.KeyCode = Keys.N Then
                txtTradeRate.Focus()
                If txtQty.Value > 0 And txtBillRate.Value > 0 Then
                    txtBillRate.Text = (txtBillRate.Value * 100) / (100 + TxtTaxPercent.Value)
                    ' Other rate, discount and tax inputs are cleared before koto runs on the new
                    ' bill rate.
                    txtFree.Text = 0
                    txtNccdPercent.Text = 0
                    txtIDiscPer.Text = 0
                    txtTDiscPer.Text = 0
                    txtSplDiscAmt.Text = 0
                    txtTaxSuff.Text = 0
                    txtTaxSuff.Text = 0
                    txtTradeRate.Text = 0
                    koto()

                Else
                    txtBillRate.Text = 0
                End If
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' One handler for every input affecting line amounts; CalculateTrade runs first so the trade
    ''' rate is current when koto runs.
    ''' </summary>
    Private Sub txtQty_Validated(sender As Object, e As EventArgs) Handles txtQty.Validated,
                                                                           txtBillRate.Validated,
                                                                           txtMrpAll.Validated,
                                                                           txtFree.Validated,
                                                                           txtNccdPercent.Validated,
                                                                           txtIDiscPer.Validated,
                                                                           txtTDiscPer.Validated,
                                                                           txtSplDiscAmt.Validated,
                                                                           txtTaxSuff.Validated,
                                                                           cboTaxPercent.Validated,
                                                                           txtCessPercent.Validated,
                                                                           txtAddlCessRt.Validated

        '20200218 Added to calculate trade rate
        CalculateTrade()
        koto()
    End Sub

    Private Sub txtTDiscPer_GotFocus(sender As Object, e As EventArgs) Handles txtTDiscPer.GotFocus
        Try
            ' Saved on entry so Validating can tell whether the value actually changed.
            TradeDiscBeforeChange = txtTDiscPer.Value
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub txtTDiscPer_Validating(sender As Object, e As CancelEventArgs) Handles txtTDiscPer.Validating
        Try
            ' Only a changed trade discount asks for its type; the choice goes to myTradeDisc and
            ' the form is reactivated after the modal dialog.
            If txtTDiscPer.Value <> TradeDiscBeforeChange Then
                Dim F As New frmChoiceDiscountType
                F.ShowDialog()
                F.Dispose()
                myTradeDisc = F.myChoice
                Me.Activate()
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub txtIDiscPer_GotFocus(sender As Object, e As EventArgs) Handles txtIDiscPer.GotFocus
        Try
            IDiscBeforeChange = txtIDiscPer.Value
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub txtIDiscPer_Validating(sender As Object, e As EventArgs) Handles txtIDiscPer.Validating
        Try
            ' As with trade discount, a changed item discount opens its type dialog and stores the
            ' result in myItemDisc.
            If txtIDiscPer.Value <> IDiscBeforeChange Then
                Dim F As New frmChoiceItemDiscountType
                F.ShowDialog()
                F.Dispose()
                myItemDisc = F.myChoice
                Me.Activate()
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Derives the per-sale-unit trade rate by dividing by the item's conversion ratio, choosing
    ''' the source by SaleRateType; any other value leaves the rate unchanged.
    ''' </summary>
    Private Sub CalculateTrade()
        Try
            If oOPTION1.SaleRateType = 1 Then
                txtTradeRate.Text = txtBillRate.Value / obs1.Current("ConversionRatio")
            ElseIf oOPTION1.SaleRateType = 2 Then
                ' Type 2 removes tax from MRP: MRP 112, ratio 1, tax 12 gives 112 × 100 / 1 / 112
                ' = 100. Type 3 uses MRP as is; type 1 uses the bill rate.
                txtTradeRate.Text = txtMrpAll.Value * 100 / obs1.Current("ConversionRatio") / (100 + TxtTaxPercent.Value)
            ElseIf oOPTION1.SaleRateType = 3 Then
                txtTradeRate.Text = txtMrpAll.Value / obs1.Current("ConversionRatio")
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
