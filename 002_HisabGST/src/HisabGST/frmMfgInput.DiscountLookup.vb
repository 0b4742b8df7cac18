' Fills in per-line defaults and side actions for a manufacturing input form. TagTradeDiscount and
' TagHiddenDiscount each find a customer's discount percent by trying three tables in turn, from
' most to least specific. The event handlers guard deletes, react to "R"/"F" remark codes and
' unlock the rate and remarks boxes while adding or editing. They also open an item ledger report
' on right-click and ask for a discount type when the hidden discount changes.
' TxtHiddenDiscount_GotFocus must record the old value before TxtHiddenDiscount_Validating
' compares against it.
Imports HisabSys

Namespace HisabGST
Partial Public Class frmMfgInput
    Inherits HisabSys.oFormBase


    ''' <summary>
    ''' Gives the trade discount percent for a customer and item, or 0 when no table has one. Tiers
    ''' are item_discount, then mfg_discount for the item's manufacturer, then trade_discount for
    ''' the customer. A later tier is read only while found is False.
    ''' </summary>
    Private Function TagTradeDiscount(ByVal myCustomerID As Integer, ByVal myitemID As Integer) As Decimal
        TagTradeDiscount = 0

        Try

            Dim found As Boolean = False

            Dim lnXdisc = DataMaster.oSQL.Run.GetValue("SELECT TradeDiscPercent FROM item_discount WHERE TradeDiscPercent IS NOT NULL AND ItemID = " & myitemID.ToString & " AND customerID= " & myCustomerID.ToString, eConnString.BussinessOrData)

            ' A Nothing or empty-text result counts as no item-level row, so the lookup falls
            ' through to the manufacturer tier.
            If IsNothing(lnXdisc) Then
                TagTradeDiscount = 0
                found = False

            Else
                If Len(lnXdisc.ToString) > 0 Then
                    found = True
                    TagTradeDiscount = CDec(lnXdisc)
                End If
            End If

            If Not found Then
                Dim myMfgID As Integer = 0
                ' Appending "" turns a Nothing result into empty text, which Val reads as 0. An
                ' item without a manufacturer then matches mfg_discount rows with mfgID 0.
                myMfgID = Val(DataMaster.oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " & myitemID.ToString, eConnString.BussinessOrData) & "")
                Using dt As DataTable = DataMaster.oSQL.openQuery("SELECT TradeDiscPercent FROM mfg_discount WHERE TradeDiscPercent IS NOT NULL AND customerID= " & myCustomerID.ToString & " AND mfgID = " & myMfgID.ToString, -100)
                    If dt.Rows.Count > 0 Then
                        found = True
                        ' Only the first returned row is used. Example: with no item row, mfgID 5
                        ' and a customer row of 2.5 here, the result is 2.5 and trade_discount is
                        ' never read.
                        TagTradeDiscount = Val(dt.Rows(0)!TradeDiscPercent.ToString)
                    End If
                End Using

            End If

            If Not found Then
                ' This is the last tier, so found is not set; with no row the result stays 0.
                Using dt As DataTable = DataMaster.oSQL.openQuery("SELECT TradeDiscPercent FROM trade_discount WHERE TradeDiscPercent IS NOT NULL AND customerID= " & myCustomerID.ToString, -100)
                    If dt.Rows.Count > 0 Then
                        TagTradeDiscount = Val(dt.Rows(0)!TradeDiscPercent.ToString)
                    End If
                End Using
            End If

        Catch ex As Exception
            ' After an error the function returns whatever was assigned before the failure, which
            ' is 0 if nothing was found yet.
            MyError.ViewSingle(ex, Nothing)
        End Try


    End Function


    ''' <summary>
    ''' Same three-tier search as TagTradeDiscount, using HiddenDiscPercent and the Hidden_discount
    ''' table as the customer-wide fallback.
    ''' </summary>
    Private Function TagHiddenDiscount(ByVal myCustomerID As Integer, ByVal myitemID As Integer) As Decimal


        TagHiddenDiscount = 0

        Try

            Dim found As Boolean = False

            Dim lnXdisc = DataMaster.oSQL.Run.GetValue("SELECT HiddenDiscPercent FROM item_discount WHERE HiddenDiscPercent IS NOT NULL AND ItemID = " & myitemID.ToString & " AND customerID= " & myCustomerID.ToString, eConnString.BussinessOrData)

            If IsNothing(lnXdisc) Then
                TagHiddenDiscount = 0
                found = False

            Else
                If Len(lnXdisc.ToString) > 0 Then
                    found = True
                    TagHiddenDiscount = CDec(lnXdisc)
                End If
            End If

            If Not found Then
                Dim myMfgID As Integer = 0
                myMfgID = Val(DataMaster.oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " & myitemID.ToString, eConnString.BussinessOrData) & "")
                Using dt As DataTable = DataMaster.oSQL.openQuery("SELECT HiddenDiscPercent FROM mfg_discount WHERE HiddenDiscPercent IS NOT NULL AND customerID= " & myCustomerID.ToString & " AND mfgID = " & myMfgID.ToString, -100)
                    If dt.Rows.Count > 0 Then
                        found = True
                        TagHiddenDiscount = Val(dt.Rows(0)!HiddenDiscPercent.ToString)
                    End If
                End Using

            End If

            If Not found Then
                Using dt As DataTable = DataMaster.oSQL.openQuery("SELECT HiddenDiscPercent FROM Hidden_discount WHERE HiddenDiscPercent IS NOT NULL AND customerID= " & myCustomerID.ToString, -100)
                    If dt.Rows.Count > 0 Then
                        TagHiddenDiscount = Val(dt.Rows(0)!HiddenDiscPercent.ToString)
                    End If
                End Using
            End If

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try

    End Function

    Private Sub oAEM1_BeforeDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        Try
            ' Cancels the delete when the binding source holds no records.
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub txtQty_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtQty.Validating
        Try
            ' A quantity of zero or less puts focus back on the box without setting e.Cancel.
            If txtQty.Value > 0 Then
            Else : txtQty.Focus()
            End If

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub txtRemarks_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRemarks.Validated

        Try

            ' Remark codes are matched trimmed and case-insensitively, and stored back as the
            ' single uppercase letter. Example: quantity 10 with "r" becomes free 10 and quantity
            ' 0.
            If txtRemarks.Text.Trim.ToUpper = "R" Then

                txtRemarks.Text = "R"
                txtFree.Text = txtQty.Text
                txtQty.Text = 0
                txtIDiscPer.Text = 0
                txtTDiscPer.Text = 0
                TxtExtraDiscount.Text = 0
                ' Only the "R" branch selects this tax entry, so the tax percent copied next
                ' follows that selection; "F" keeps the current combo choice.
                cboTaxPercent.SelectedValue = 38
                TxtTaxPercent.Text = 0
                TxtTaxPercent.Text = Val(cboTaxPercent.Text)
                koto()


            ElseIf txtRemarks.Text.Trim.ToUpper = "F" Then

                txtRemarks.Text = "F"
                txtFree.Text = txtQty.Text
                txtQty.Text = 0
                txtIDiscPer.Text = 0
                txtTDiscPer.Text = 0
                TxtExtraDiscount.Text = 0
                TxtTaxPercent.Text = Val(cboTaxPercent.Text)
                koto()

            End If

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Resets the per-line working values: no item, a conversion ratio of 1 and an empty reference.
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

    Private Sub btnItem_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnItem.MouseDown

        Try
            ' The ledger report opens only on a right-click with a saved item (itemID above 0) on
            ' the current record.
            If e.Button = Windows.Forms.MouseButtons.Right Then

                If obs.Current("itemID") > 0 Then

                    Dim dtStart, dtEnd As Date

                    ' dtStart and dtEnd are handed to ZENVAREX.DialogTo.Periodx and then used as
                    ' the report period.
                    ZENVAREX.DialogTo.Periodx(dtStart, dtEnd)

                    ' The opening production balance sums prodval for ledger entries strictly
                    ' before the period start. A SUM over no rows comes back NULL, so the checks
                    ' below leave 0 in that case.
                    Dim LedOpBalance = DataMaster.oSQL.Run.GetValue("SELECT SUM(prodval) FROM ItemLedger WHERE itemID = " & obs.Current("itemID").ToString & " AND journal_dt < " & oLIB.Dates.ToSaveSql(dtStart))

                    Dim LedOpProdQty As Decimal = 0

                    If LedOpBalance IsNot Nothing Then
                        If LedOpBalance.ToString.Length > 0 Then
                            LedOpProdQty = CDec(LedOpBalance)
                        End If
                    End If


                    ' The opening signed sale quantity is summed over the same pre-period entries.
                    Dim LedOpSignedQty = DataMaster.oSQL.Run.GetValue("SELECT SUM(SignedSaleQty) FROM ItemLedger WHERE itemID = " & obs.Current("itemID").ToString & " AND journal_dt < " & oLIB.Dates.ToSaveSql(dtStart))

                    Dim LedOpSignedSaleQty As Decimal = 0

                    If LedOpSignedQty IsNot Nothing Then
                        If LedOpSignedQty.ToString.Length > 0 Then
                            LedOpSignedSaleQty = CDec(LedOpSignedQty)
                        End If
                    End If


                    ' Holds the period bounds and both opening figures in this order, given to the
                    ' report with the record selection.
                    Dim ListA As New ArrayList

                    ListA.Add(dtStart)
                    ListA.Add(dtEnd)
                    ListA.Add(LedOpProdQty)
                    ListA.Add(LedOpSignedSaleQty)

                    Dim lAttribs As New sCrystalAttribs

                    lAttribs.SetDefault()

                    lAttribs.WinTitle = "ITEMS LEDGER"
                    lAttribs.DisplayGroupTree = False
                    lAttribs.ShowGroupTreeButton = False

                    ' The Crystal selection formula keeps this item's entries from dtStart to
                    ' dtEnd, both ends included.
                    HisabSAP.Reports.Preview("ReportItemsLedger.rpt", lAttribs, "{ItemLedger.itemID} = " & obs.Current("itemID").ToString & " AND {ItemLedger.journal_dt} >= DateTime(" & oLIB.Dates.ToSaveSql(dtStart) & ") AND {ItemLedger.journal_dt} <= DateTime(" & oLIB.Dates.ToSaveSql(dtEnd) & ")", ListA)

                    MyBase.Focus()

                End If

            End If

        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try

    End Sub

    Private Sub lblBillRate_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblBillRate.DoubleClick

        ' Double-clicking the label unlocks the bill rate only while adding or editing; otherwise
        ' it locks it.
        If oAEM1.addmode = True Or oAEM1.editmode = True Then
            txtBillRate.Enabled = True
        Else
            txtBillRate.Enabled = False
        End If

    End Sub
    Private Sub lblRemarks_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRemarks.DoubleClick

        ' Same unlock rule as the bill rate, applied to the remarks box.
        If oAEM1.addmode = True Or oAEM1.editmode = True Then
            txtRemarks.Enabled = True
        Else
            txtRemarks.Enabled = False
        End If

    End Sub

    Private Sub TxtHiddenDiscount_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TxtHiddenDiscount.Validating
        Try
            ' Compares against the value captured on focus. Example: 0 on entry and 3 typed opens
            ' the choice dialog, while leaving 0 unchanged does not.
            If TxtHiddenDiscount.Value <> HiddenDiscountBeforeChange Then

                Dim frm As New frmChoiceDiscountType
                frm.ShowDialog()
                frm.Dispose()
                ' The dialog's myChoice becomes myHiddenDisc for the line.
                myHiddenDisc = frm.myChoice
                MyBase.Focus()

            End If


        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub TxtHiddenDiscount_GotFocus(sender As Object, e As EventArgs) Handles TxtHiddenDiscount.GotFocus
        Try
            ' Records the value on entry so Validating can tell whether the user changed it.
            HiddenDiscountBeforeChange = TxtHiddenDiscount.Value
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

End Class
End Namespace
