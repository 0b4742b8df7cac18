' Works out per-customer trade and hidden discount percentages and handles data-entry events for
' the form's item lines. Each discount lookup tries three levels in turn: the item-specific row,
' then the row for the item's manufacturer, then the customer-wide row, and returns 0 if none
' gives a value. The event handlers block deleting when the binding source is empty and turn a
' line into free goods when its remarks are "R" or "F". They also open an item ledger report on
' right-click and enable some fields only in add or edit mode. The hidden-discount box records its
' value on GotFocus so that Validating can tell whether it changed.
Imports HisabSys
Imports HisabSys.DataMaster

Namespace HisabGST
Partial Public Class GaldatecGST
    Inherits HisabSys.oFormBase


    ''' <summary>
    ''' Returns the trade discount percent. Example: with no item_discount row and a mfg_discount
    ''' row holding 5, lnFlag turns True at the second level, 5 is returned and trade_discount is
    ''' never queried. On an exception the error is shown and the function returns 0, because the
    ''' result was never assigned.
    ''' </summary>
    Private Function TagTradeDiscount(ByVal myCustomerID As Integer, ByVal myitemID As Integer) As Decimal
        Dim lnResult As Decimal = 0
        Try
            Dim lnFlag As Boolean = False
            ' The IS NOT NULL filter makes a null percent at this level count as missing, so the
            ' lookup falls through to the manufacturer level.
            Dim strResult As Object = oSQL.Run.GetValue("SELECT TradeDiscPercent FROM item_discount WHERE TradeDiscPercent IS NOT NULL AND ItemID = " & myitemID.ToString & " AND customerID= " & myCustomerID.ToString, eConnString.BussinessOrData)
            If IsNothing(strResult) Then
                lnResult = 0 : lnFlag = False
            Else
                ' An empty value leaves lnFlag False and lnResult at 0, so the next level is still
                ' tried.
                If Len(strResult.ToString) > 0 Then
                    lnFlag = True
                    lnResult = CDec(strResult)
                End If
            End If

            If Not lnFlag Then
                Dim lnmfgID As Integer = 0
                ' The manufacturer is read from Items by hID, so the second level depends on the
                ' item row's mfgID.
                lnmfgID = CInt(oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " & myitemID.ToString, eConnString.BussinessOrData))
                Using dt As DataTable = oSQL.openQuery("SELECT TradeDiscPercent FROM mfg_discount WHERE TradeDiscPercent IS NOT NULL AND customerID= " & myCustomerID.ToString & " AND mfgID = " & lnmfgID.ToString, -100)
                    If dt.Rows.Count > 0 Then
                        lnFlag = True
                        ' Only the first matching row is used; Val keeps the leading numeric part
                        ' of the text.
                        lnResult = Val(dt.Rows(0).Item("TradeDiscPercent").ToString)
                    End If
                End Using
            End If

            If Not lnFlag Then
                Using dt As DataTable = oSQL.openQuery("SELECT TradeDiscPercent FROM trade_discount WHERE TradeDiscPercent IS NOT NULL AND customerID= " & myCustomerID.ToString, -100)
                    ' This is the last level, so no flag is needed; with no row the result stays
                    ' 0.
                    If dt.Rows.Count > 0 Then lnResult = Val(dt.Rows(0).Item("TradeDiscPercent").ToString)
                End Using
            End If

            TagTradeDiscount = lnResult
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Returns the hidden discount percent. It uses the same three-level fallback as
    ''' TagTradeDiscount, but reads HiddenDiscPercent and uses Hidden_discount as the customer-wide
    ''' table.
    ''' </summary>
    Private Function TagHiddenDiscount(ByVal myCustomerID As Integer, ByVal myitemID As Integer) As Decimal
        Dim lnResult As Decimal = 0
        Try
            Dim lnFlag As Boolean = False
            Dim strResult As Object = oSQL.Run.GetValue("SELECT HiddenDiscPercent FROM item_discount WHERE HiddenDiscPercent IS NOT NULL AND ItemID = " & myitemID.ToString & " AND customerID= " & myCustomerID.ToString, eConnString.BussinessOrData)
            If IsNothing(strResult) Then
                lnResult = 0 : lnFlag = False
            Else
                If Len(strResult.ToString) > 0 Then
                    lnFlag = True
                    lnResult = CDec(strResult)
                End If
            End If

            If Not lnFlag Then
                Dim lnmfgID As Integer = 0
                lnmfgID = CInt(oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " & myitemID.ToString, eConnString.BussinessOrData))
                Using dt As DataTable = oSQL.openQuery("SELECT HiddenDiscPercent FROM mfg_discount WHERE HiddenDiscPercent IS NOT NULL AND customerID= " & myCustomerID.ToString & " AND mfgID = " & lnmfgID.ToString, -100)
                    If dt.Rows.Count > 0 Then
                        lnFlag = True
                        lnResult = Val(dt.Rows(0).Item("HiddenDiscPercent").ToString)
                    End If
                End Using
            End If

            If Not lnFlag Then
                Using dt As DataTable = oSQL.openQuery("SELECT HiddenDiscPercent FROM Hidden_discount WHERE HiddenDiscPercent IS NOT NULL AND customerID= " & myCustomerID.ToString, -100)
                    If dt.Rows.Count > 0 Then lnResult = Val(dt.Rows(0).Item("HiddenDiscPercent").ToString)
                End Using
            End If

            TagHiddenDiscount = lnResult
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)

        End Try
    End Function

    ''' <summary>
    ''' Cancels the delete when the binding source holds no records, so there is always a current
    ''' row to remove.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        Try
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub txtQty_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtQty.Validating
        Try
            ' A zero or negative quantity sends focus back to the box; e.Cancel is left unchanged.
            If txtQty.Value <= 0 Then txtQty.Focus()
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)

        End Try
    End Sub


    ''' <summary>
    ''' Remarks "R" or "F", in any case, turn the entered quantity into free quantity and zero the
    ''' paid quantity and all discounts before koto() runs. Typed "r" is stored as "R".
    ''' </summary>
    Private Sub txtRemarks_Validated(sender As Object, e As System.EventArgs) Handles txtRemarks.Validated
        Try
            If txtRemarks.Text.Trim.ToUpper = "R" Then 'condition need to be sent again
                txtRemarks.Text = "R"
                txtFree.Text = txtQty.Text
                txtQty.Text = CStr(0)  'qty will be equal to zero
                txtIDiscPer.Text = CStr(0) 'discount will be zero
                txtTDiscPer.Text = CStr(0) 'discount will be zero

                TxtExtraDiscount.Text = CStr(0)
                ' Only "R" forces the tax combo to a fixed entry; "F" keeps whatever tax is
                ' already selected.
                cboTaxPercent.SelectedValue = 38 '26oct2012
                TxtTaxPercent.Text = CStr(0)
                ' This overwrites the 0 set just above with the combo's text; Val yields 0 if that
                ' text is not numeric.
                TxtTaxPercent.Text = CStr(Val(cboTaxPercent.Text)) 'no affect

                koto()
            ElseIf txtRemarks.Text.Trim.ToUpper = "F" Then 'condition need to be sent again
                txtRemarks.Text = "F"
                txtFree.Text = txtQty.Text
                txtQty.Text = CStr(0)  'qty will be equal to zero
                txtIDiscPer.Text = CStr(0) 'discount will be zero
                txtTDiscPer.Text = CStr(0) 'discount will be zero

                TxtExtraDiscount.Text = CStr(0)
                TxtTaxPercent.Text = CStr(Val(cboTaxPercent.Text)) 'no affect

                koto()
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the per-line working values; a conversion ratio of 1 leaves quantities unscaled until
    ''' an item sets its own ratio.
    ''' </summary>
    Private Sub InitiateVariable()
        Try
            tmpItemID = 0
            lnConversionRatio = 1
            myReferance = ""
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Right-clicking the item button with a current itemID above 0 asks for a period and previews
    ''' that item's ledger. The opening value and opening quantity are sums of all entries dated
    ''' strictly before the period start.
    ''' </summary>
    Private Sub btnItem_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnItem.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                If obs.Current("itemID") > 0 Then

                    Dim lnFrom As Date, lnTo As Date
                    ZENVAREX.DialogTo.Periodx(lnFrom, lnTo)

                    Dim lnOpStock As Decimal = 0
                    Dim lnOpAmount As Object = oSQL.Run.GetValue("SELECT SUM(prodval) FROM ItemLedger WHERE itemID = " & obs.Current("itemID").ToString & " AND journal_dt < " & oLIB.Dates.ToSaveSql(lnFrom))
                    ' With no earlier entries, SUM returns NULL, whose text is empty, so the
                    ' opening values stay 0.
                    If Not lnOpAmount Is Nothing Then
                        If lnOpAmount.ToString.Length > 0 Then
                            lnOpStock = lnOpAmount
                        End If
                    End If


                    Dim BookQty As Decimal = 0
                    Dim BookQtyAmount As Object = oSQL.Run.GetValue("SELECT SUM(SignedSaleQty) FROM ItemLedger WHERE itemID = " & obs.Current("itemID").ToString & " AND journal_dt < " & oLIB.Dates.ToSaveSql(lnFrom))
                    If Not BookQtyAmount Is Nothing Then
                        If BookQtyAmount.ToString.Length > 0 Then
                            BookQty = BookQtyAmount
                        End If
                    End If


                    ' The report receives these parameters in this order: from date, to date,
                    ' opening value, opening quantity.
                    Dim TotParam As New ArrayList
                    TotParam.Add(lnFrom)
                    TotParam.Add(lnTo)
                    TotParam.Add(lnOpStock)
                    TotParam.Add(BookQty)

                    Dim oCrys As New sCrystalAttribs : oCrys.SetDefault()
                    oCrys.WinTitle = "ITEMS LEDGER"
                    oCrys.DisplayGroupTree = False
                    oCrys.ShowGroupTreeButton = False

                    ' The record selection covers the item and both period ends inclusively, while
                    ' the opening figures cover everything before lnFrom.
                    Dim MyQuery As String = "{ItemLedger.itemID} = " & obs.Current("itemID").ToString & " AND {ItemLedger.journal_dt} >= DateTime(" & oLIB.Dates.ToSaveSql(lnFrom) & ") AND {ItemLedger.journal_dt} <= DateTime(" & oLIB.Dates.ToSaveSql(lnTo) & ")"
                    HisabSAP.Reports.Preview("ReportItemsLedger.rpt", oCrys, MyQuery, TotParam, Nothing)


                    ' Returns focus to this form after the preview.
                    Me.Focus()
                End If
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' The bill rate can be unlocked only in add or edit mode; a double-click in any other mode
    ''' locks it again.
    ''' </summary>
    Private Sub lblBillRate_DoubleClick(sender As Object, e As System.EventArgs) Handles lblBillRate.DoubleClick
        If oAEM1.addmode Or oAEM1.editmode Then
            txtBillRate.Enabled = True
        Else
            txtBillRate.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Unlocks remarks the same way as the bill rate, depending on add or edit mode.
    ''' </summary>
    Private Sub lblRemarks_DoubleClick(sender As Object, e As System.EventArgs) Handles lblRemarks.DoubleClick
        If oAEM1.addmode Or oAEM1.editmode Then
            txtRemarks.Enabled = True
        Else
            txtRemarks.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Compares against the value captured in GotFocus. Only a changed value shows the modal choice
    ''' form, whose myChoice is stored in myHiddenDisc.
    ''' </summary>
    Private Sub TxtHiddenDiscount_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TxtHiddenDiscount.Validating
        Try
            If TxtHiddenDiscount.Value <> HiddenDiscountBeforeChange Then
                Dim myChoiceForm As New frmChoiceDiscountType
                myChoiceForm.ShowDialog()
                myChoiceForm.Dispose()
                myHiddenDisc = myChoiceForm.myChoice
                Me.Focus()
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Records the value on entry so that Validating can detect an edit.
    ''' </summary>
    Private Sub TxtHiddenDiscount_GotFocus(sender As Object, e As System.EventArgs) Handles TxtHiddenDiscount.GotFocus
        Try
            HiddenDiscountBeforeChange = TxtHiddenDiscount.Value
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)

        End Try
    End Sub

End Class
End Namespace
