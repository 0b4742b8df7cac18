' Handles deletion, record navigation and line-amount recalculation for a manufacturing output
' entry form; obs holds the current ItemTran row and obs1 holds that row's item master row. A
' delete is refused when there is no row, or when another ItemTran row for the same item carries
' the same reference. After the user confirms, the row is deleted by hID, the grid is reloaded for
' the journal in _myHguid and the computed fields are refreshed. Navigation reloads obs1 for the
' current row's itemID and then recomputes discounts and totals, while a grid click moves the
' navigator to the clicked hID. Validating any amount field runs CalculateTrade and then koto, in
' that order.
Imports HisabSys
Imports HisabSys.AEM
Imports HisabSys.Controls
Imports HisabSys.DataMaster

Namespace HisabGST
Partial Public Class frmMfgOutput
    Inherits HisabSys.oFormBase

#Region " oAEM "
    ''' <summary>
    ''' Runs before OnDel; setting e.Cancel here stops the delete, so no confirmation prompt is
    ''' shown.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        If obs.Count = 0 Then
            MessageBox.Show("No record")
            e.Cancel = True
            Exit Sub
        End If
        ' myReferance is a form-level field that holds this row's reference for the count below.
        myReferance = oSQL.Run.GetValue("SELECT referance FROM ItemTran WHERE hID = " & obs.Current.Item("hID").ToString)

        ' Counts other ItemTran rows (hID differs) for the item in obs1 that share this reference.
        ' For example, if reference R belongs to this row and one other row of the same item, the
        ' count is 1 and the delete is cancelled.
        Dim myLiveTransaction = oSQL.Run.GetValue("SELECT count(referance) FROM ItemTran WHERE hID <> " & obs.Current.Item("hID").ToString & " AND itemID = " & obs1.Current.Item("hID").ToString & " AND referance = " & oLIB.Strings.ToSave(myReferance), eConnString.BussinessOrData)
        ' A Nothing result skips the check, and the delete goes ahead.
        If IsNothing(myLiveTransaction) = False Then
            If myLiveTransaction > 0 Then
                MessageBox.Show("Live transaction present")
                e.Cancel = True
                Exit Sub
            End If
        End If
    End Sub

    Private Sub oAEM1_OnDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        oLIB.Msg.FontSize = 12
        oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
        ' Button2 is the default, so Enter answers No; only Yes deletes, and any other answer
        ' cancels the event.
        If oLIB.Msg.Show("Want to delete this record ?", "Items", oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button2) = eYesNoANS.Yes Then
            Dim t As String = "ItemTran"
            ' Builds the hID filter expression that DeleteCommand uses to remove exactly the
            ' current row.
            Dim e1 As String = oLIB.GetExpr("hID", obs.Current.Item("hID").ToString)
            oSQL.Run.DeleteCommand(t, e1, eConnString.BussinessOrData)
        Else
            e.Cancel = True
            Exit Sub
        End If
        ' Reloads the grid with the journal's debit-side lines (dr_side = 1), ordered by hID, so
        ' the deleted line drops out before the totals are refreshed.
        DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE dr_side = 1 and journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " Order By hID", eConnString.BussinessOrData)
        fillvalueOnNavigation()
        TagTotal()
        Me.CancelButton = btnExit
        oAEM1.CancelByEsc = True
        btnDelete.Select()
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies item master fields from obs1 into the entry controls. Null cess and nccd values are
    ''' shown as 0, and the tax percent is shown only when VATonPurchase is on (otherwise 0),
    ''' although taxID still sets the tax combo.
    ''' </summary>
    Private Sub tagItems()
        Try
            txtHSN.Text = obs1.Current.Item("hsn").ToString
            lnConversionRatio = obs1.Current.Item("ConversionRatio")
            If IsDBNull(obs1.Current.Item("cess")) Then
                txtCessPercent.Text = 0
            Else
                txtCessPercent.Text = obs1.Current.Item("cess")
            End If
            If IsDBNull(obs1.Current.Item("nccd")) Then
                txtNccdPercent.Text = 0
            Else
                txtNccdPercent.Text = obs1.Current.Item("nccd")
            End If
            lblUnit.Text = obs1.Current.Item("UnitSymbol").ToString
            If oOPTION1.VATonPurchase = True Then
                TxtTaxPercent.Text = obs1.Current.Item("taxpercent")
            Else
                TxtTaxPercent.Text = 0
            End If
            cboTaxPercent.SelectedValue = obs1.Current.Item("taxID")
            Dim myPrevRate As Object
            ' The previous rate is the latest Purchase prate by journal_dt; when obs is empty it
            ' stays Nothing, and txtPreviousRate keeps its old text.
            If obs.Count > 0 Then myPrevRate = oSQL.Run.GetValue("SELECT TOP(1) prate FROM ItemLedgerForSalePurchaseGrid WHERE entryScreen = 'Purchase' AND ItemID = " & obs.Current.Item("hID").ToString & " ORDER BY journal_dt DESC") Else myPrevRate = Nothing

            If IsNothing(myPrevRate) = False Then
                ' An empty result is shown as 0.
                If myPrevRate.ToString.Length > 0 Then
                    txtPreviousRate.Text = myPrevRate
                Else
                    txtPreviousRate.Text = 0
                End If
            End If

            Dim myaddlCessrt As Object
            ' AddlCess fills the field only when it is greater than zero; zero or Nothing leaves
            ' the earlier value in place.
            myaddlCessrt = oSQL.Run.GetValue("SELECT AddlCess FROM items WHERE hID = " & obs.Current.Item("hID").ToString)
            If IsNothing(myaddlCessrt) = False Then
                If myaddlCessrt > 0 Then
                    txtAddlCessRt.Text = myaddlCessrt
                End If
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after each move of the navigator and rebinds obs1 to the item of the new current row
    ''' before recomputing.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation_1(e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then
                obs1.DataSource = oSQL.openQuery("SELECT hID,nm,hsn,ConversionRatio,SaleUnitID,cess,nccd,purchaseunit,taxpercent,taxID,UnitSymbol,unitID,SaleUnit FROM ItemsList WHERE hID = " & obs.Current.Item("itemID").ToString)
                fillvalueOnNavigation()
                TagTotal()
                ' Outside edit mode, the grid selection follows the navigator's current id.
                If oAEM1.editmode = False Then
                    DataGridView1.GoRow("hID", RecNavigator1.IdCur)
                End If
            Else
                ' WHERE 1 = 0 returns an empty table with the same columns, so controls bound to
                ' obs1 keep their schema while all totals are reset to 0.
                obs1.DataSource = oSQL.openQuery("SELECT hID,nm,hsn,ConversionRatio,SaleUnitID,cess,nccd,purchaseunit,taxpercent,taxID,UnitSymbol,unitID,SaleUnit FROM ItemsList WHERE 1 = 0")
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
#End Region
    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Try
            ' Clicks on the header row (RowIndex -1) are ignored, and ids of zero or less are not
            ' navigated to.
            If e.RowIndex = -1 Then Exit Sub
            Dim myid = DataGridView1.CurrentRow.Cells("hID").Value
            If myid > 0 Then
                With RecNavigator1
                    .GotoID(myid)
                End With
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Derives the bill amount and the discount amounts. Discount percentages are kept negative: a
    ''' positive entry is flipped, so each discount amount comes out negative. Example: qty 10 at
    ''' rate 50 gives 500; an item discount of 5 becomes -5, giving -25.
    ''' </summary>
    Private Sub fillvalueOnNavigation()
        Try
            txtBillAmount.Text = txtQty.Value * txtBillRate.Value
            If txtIDiscPer.Value > 0 Then
                txtIDiscPer.Text = -1 * txtIDiscPer.Value
                txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
            Else
                txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
            End If
            ' When TradeDisAfterIdisPurchase is on, the trade discount applies to the amount after
            ' the item discount. For example, 3% gives -3 × (500 - 25) / 100 = -14.25; with the
            ' option off it gives -3 × 500 × 0.01 = -15.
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
            ' The special discount amount is added with whatever sign it was entered with; only
            ' the two percentages are flipped.
            txtTotDiscAmt.Text = txtIDiscAmt.Value + txtTdiscAmt.Value + txtSplDiscAmt.Value
            ' The sale quantity is the total quantity times ConversionRatio, and is set only when
            ' an item is loaded and the quantity is positive; for example, 4 × 12 = 48.
            If obs1.Count > 0 And txtTotQty.Value > 0 Then
                txtSaleQty.Text = txtTotQty.Value * obs1.Current.Item("ConversionRatio")
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub txtBillRate_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBillRate.KeyDown
        Try
            ' Pressing N treats the bill rate as tax-inclusive and strips the tax out: 118 at 18%
            ' gives 118 × 100 / 118 = 100. It then zeroes free quantity, NCCD, discounts and trade
            ' rate before calling koto; if qty or rate is not positive, the bill rate is set to 0.
            If e.KeyCode = Keys.N Then
                txtTradeRate.Focus()
                If txtQty.Value > 0 And txtBillRate.Value > 0 Then
                    txtBillRate.Text = (txtBillRate.Value * 100) / (100 + TxtTaxPercent.Value)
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
    ''' Shared Validated handler; CalculateTrade runs before koto, so the trade rate is refreshed
    ''' before koto runs.
    ''' </summary>
    Private Sub txtQty_Validated(sender As Object, e As EventArgs) Handles _
    txtMrpAll.Validated, txtBillRate.Validated, txtQty.Validated, _
    txtFree.Validated, txtNccdPercent.Validated, txtIDiscPer.Validated, txtTDiscPer.Validated, txtSplDiscAmt.Validated, txtTaxSuff.Validated, _
    cboTaxPercent.Validated, txtCessPercent.Validated, txtAddlCessRt.Validated

        CalculateTrade()
        koto()
    End Sub

    ''' <summary>
    ''' Remaining expense is _myTotalExpense minus the summed NetAmt of the journal's debit lines,
    ''' with a null or empty sum counted as 0. Example: 1000 - 750 = 250.
    ''' </summary>
    Private Sub RecalculateRemainingTotalExpense()
        Dim _totalExpense As Decimal
        _totalExpense = 0
        Dim myAmount = oSQL.Run.GetValue("select sum(NetAmt) from ItemLedgerForSalePurchaseGrid WHERE dr_side = 1 and journalGUID = " & oLIB.Strings.ToSave(_myHguid))
        If IsNothing(myAmount) = False Then
            If myAmount.ToString <> "" Then
                _totalExpense = CDec(myAmount)
            End If
        End If
        RemainingTotalExpense = _myTotalExpense - _totalExpense
    End Sub

    ''' <summary>
    ''' Records the value on entry so that Validating can tell whether the user changed it.
    ''' </summary>
    Private Sub txtTDiscPer_GotFocus(sender As Object, e As EventArgs) Handles txtTDiscPer.GotFocus
        Try
            TradeDiscBeforeChange = txtTDiscPer.Value
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub txtTDiscPer_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTDiscPer.Validating
        Try
            ' Only a changed value opens the discount-type dialog; the choice is stored as a
            ' Decimal in myTradeDisc.
            If txtTDiscPer.Value <> TradeDiscBeforeChange Then
                Dim frmTradeDiscount As New frmChoiceDiscountType
                frmTradeDiscount.ShowDialog()
                frmTradeDiscount.Dispose()
                myTradeDisc = CDec(frmTradeDiscount.myChoice)
                ' Brings this form back to the front after the modal dialog closes.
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

    ''' <summary>
    ''' Same pattern as the trade discount, but for the item discount, stored in myItemDisc.
    ''' </summary>
    Private Sub txtIDiscPer_Validating(sender As Object, e As System.EventArgs) Handles txtIDiscPer.Validating
        Try
            If txtIDiscPer.Value <> IDiscBeforeChange Then
                Dim frmItemDisc As New frmChoiceItemDiscountType
                frmItemDisc.ShowDialog()
                frmItemDisc.Dispose()
                myItemDisc = CDec(frmItemDisc.myChoice)
                Me.Activate()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the trade rate per sale unit according to SaleRateType: 1 divides the bill rate by
    ''' ConversionRatio; 2 strips tax from MRP per unit (MRP 236, ratio 2, tax 18% gives 23600 / 2 /
    ''' 118 = 100); 3 divides MRP by the ratio. Any other value leaves the trade rate unchanged.
    ''' </summary>
    Private Sub CalculateTrade()
        Try
            If oOPTION1.SaleRateType = 1 Then
                txtTradeRate.Text = txtBillRate.Value / obs1.Current.Item("ConversionRatio")
            ElseIf oOPTION1.SaleRateType = 2 Then
                txtTradeRate.Text = ((txtMrpAll.Value * 100) / obs1.Current.Item("ConversionRatio")) / (100 + TxtTaxPercent.Value)
            ElseIf oOPTION1.SaleRateType = 3 Then
                txtTradeRate.Text = txtMrpAll.Value / obs1.Current.Item("ConversionRatio")
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
