' Handles lookups and input checks for the sales entry form. When the form is shown, it reads the
' customer's due limit and present due and sets IsPageOpen, which the add check needs before any
' row can be added. Item choice comes from a modal stock grid. The previous-sales grid tries the
' current data first and then the previous-year connection. Discount helpers pick a rate by
' precedence: item, then manufacturer, then customer-wide. Remarks R and F turn the quantity into
' free goods, and a right-click on the item button previews the item ledger report for a chosen
' period.
Imports HisabSys
Imports HisabGST.HisabError
Imports System.ComponentModel

Namespace HisabGST
Partial Public Class GaldatecPositiveDiscount
    Inherits HisabSys.oFormBase

    Private Sub GaldatecPositiveDiscount_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Both values are read for _myCustomerID. The available limit is their difference: a
            ' limit of 50000 with 32000 due leaves 18000.
            lnDueLimit = oSQL.Run.GetValue("SELECT N2 FROM accDetails WHERE accID= " & _myCustomerID.ToString)
            lnPresentDue = oSQL.Run.GetValue("SELECT NetBalance FROM AccLedgerList WHERE hID= " & _myCustomerID.ToString)
            lnAvailableLimit = lnDueLimit - lnPresentDue
            ' IsPageOpen is set only if all three lookups succeed. If any of them throws, it stays
            ' as it was, and while it is False oAEM1_BeforeAdd cancels every add.
            IsPageOpen = True
        Catch ex As Exception
            ShowError(ex)
        End Try

        ' When obs has no rows, the WHERE 1 = 0 query still gives obs1 a table with the ItemsList
        ' columns but no rows.
        If obs.Count > 0 Then
            obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & obs.Current("itemID").ToString, -100)
        Else
            obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0", -100)
        End If

    End Sub

    ''' <summary>
    ''' If the dialog throws, the error is shown and the function ends without a Return, so it
    ''' yields 0.
    ''' </summary>
    Private Function ShowItemList() As Integer
        Dim frmChoice As frmItemListsStockGrid
        Try
            frmChoice = New frmItemListsStockGrid
            frmChoice.ShowDialog()
            frmChoice.Dispose()
            Return frmChoice.myChoice
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Index 0 holds the chosen item and index 1 its quantity. If the dialog throws, the list can
    ''' come back with fewer than two entries.
    ''' </summary>
    Private Function ShowItemListArray() As ArrayList
        Dim a As New ArrayList
        Dim frmChoice As frmItemListsStockGrid
        Try
            frmChoice = New frmItemListsStockGrid
            ' myJournal_Dt is passed to the grid before it opens, so the dialog gets the form's
            ' journal date.
            frmChoice.myJournal_Dt = myJournal_Dt
            frmChoice.ShowDialog()
            frmChoice.Dispose()
            a.Add(frmChoice.myChoice)
            a.Add(frmChoice.myChoiceQty)
        Catch ex As Exception
            ShowError(ex)
        End Try
        Return a
    End Function

    ''' <summary>
    ''' Shows up to five of the newest sales of tmpItemID to the current customer, ordered by
    ''' journal_dt descending. Sales are rows with dr_side = 0.
    ''' </summary>
    Private Sub ShowDgvPreviousSales(ByVal tmpItemID As Integer)
        Try
            Dim a As Integer = 0
            Dim b As Integer = 0

            a = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0")

            ' Current data wins whenever it has at least one matching sale. The previous-year
            ' connection is consulted only when the count here is zero.
            If a > 0 Then
                dgvPreviousSales.DataSource =
                    oSQL.openQuery("SELECT TOP(5) journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' " &
                                  "FROM CurrentItemTran " &
                                  "WHERE dr_side=0 AND CrAccID = '" & _myCustomerID.ToString & "' AND ItemID = " & tmpItemID.ToString &
                                  " ORDER BY journal_dt DESC ",
                                     eConnString.BussinessOrData,
                                     -100
                                     )
            Else
                ' A blank previous-year connection string means there is no earlier data to
                ' search, so the grid is emptied on the default connection.
                If Len(oOPTION1.ConnPreviousYear.Trim) > 0 Then
                    b = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID  = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0", oOPTION1.ConnPreviousYear)
                    Dim a1 As String = ""
                    ' If the previous year has no matching sales, a1 stays empty, its trimmed
                    ' length is 0, and the grid is emptied. co_code1 is read without a connection
                    ' argument.
                    If b > 0 Then a1 = oSQL.Run.GetValue("SELECT co_code1 FROM PreviousCompany")
                    ' Previous-year rows are shown only when the item has sales there and co_code1 is
                    ' exactly three characters after trimming. Otherwise the grid is emptied.
                    If Len(a1.Trim) = 3 Then
                        dgvPreviousSales.DataSource =
                        oSQL.openQuery("SELECT TOP(5) journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' " &
                                  "FROM CurrentItemTran " &
                                  "WHERE dr_side=0 AND CrAccID = " & _myCustomerID.ToString & " AND ItemID = " & tmpItemID.ToString &
                                  " ORDER BY journal_dt DESC ",
                                     oOPTION1.ConnPreviousYear,
                                     Nothing,
                                     -100
                                     )
                    Else
                        ' WHERE 1 = 0 keeps the same column layout with no rows, so the grid is
                        ' cleared rather than left showing an earlier item.
                        dgvPreviousSales.DataSource =
                            oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' " &
                                  "FROM CurrentItemTran " &
                                  "WHERE 1 = 0",
                                     oOPTION1.ConnPreviousYear,
                                     Nothing,
                                     -100
                                     )
                    End If
                Else
                    dgvPreviousSales.DataSource =
                    oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' " &
                                  "FROM CurrentItemTran " &
                                  "WHERE 1 = 0",
                                     eConnString.BussinessOrData,
                                     -100)
                End If
            End If
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeAdd(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        Try
            If IsPageOpen = False Then e.Cancel = True
            ' The check uses >=, so with max_bill at 20 an add is refused once the grid already
            ' holds 20 rows.
            If DataGridView1.RowCount >= oOPTION1.max_bill Then
                MessageBox.Show("Max Item Reached")
                e.Cancel = True
            End If
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    Private Sub btnPurchase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPurchase.Click
        Try
            Dim a As New frmPurchaseMedicineWholesale
            ' The form is dimmed to 10% opacity while the purchase dialog is modal. Opacity and
            ' focus are restored after it closes.
            Me.Opacity = 0.1
            a.ShowDialog()
            a.Dispose()
            Me.Opacity = 1
            Me.Focus()
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first non-null idiscPercent for this customer and item, converted with Val. With
    ''' no row, or on an error, it returns 0.
    ''' </summary>
    Private Function TagItemDiscount(ByVal myCustomerID As Integer, myitemID As Integer) As Decimal
        Dim lnItemDisc As Decimal = 0
        Try
            Using dt As DataTable = oSQL.openQuery("SELECT idiscPercent FROM item_discount WHERE customerID= " & myCustomerID.ToString & " AND ItemID = " & myitemID.ToString & " AND idiscPercent IS NOT NULL", -100)
                If dt.Rows.Count > 0 Then
                    lnItemDisc = Val(dt.Rows(0).Item("idiscPercent").ToString)
                End If
            End Using
            Return lnItemDisc
            'Find from Parties Detail(item_discount)
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Function

    Private Function TagTradeDiscount(ByVal myCustomerID As Integer, myitemID As Integer) As Decimal
        Dim lnTradeDisc As Decimal = 0
        Try
            Dim lTradeDiscFoundInItem As Boolean = False
            ' The item-level rate for this customer comes first.
            Dim obj As Object = oSQL.Run.GetValue("SELECT TradeDiscPercent FROM item_discount WHERE TradeDiscPercent IS NOT NULL AND ItemID = " & myitemID.ToString & " AND customerID= " & myCustomerID.ToString, eConnString.BussinessOrData)
            If IsNothing(obj) Then
                'Party Does not exist in Item Discount Table
                lnTradeDisc = 0
                lTradeDiscFoundInItem = False
            Else
                ' A value whose text is empty leaves lTradeDiscFoundInItem False, so the
                ' manufacturer level is tried next, just as if no row existed.
                If Len(obj.ToString) > 0 Then
                    lTradeDiscFoundInItem = True
                    lnTradeDisc = CDec(obj)
                End If
            End If

            If lTradeDiscFoundInItem = False Then
                Dim intmfgID As Integer = 0
                ' The item's mfgID links it to the manufacturer-wide rate for this customer.
                intmfgID = oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " & myitemID.ToString, eConnString.BussinessOrData)

                Using dt As DataTable = oSQL.openQuery("SELECT TradeDiscPercent FROM mfg_discount WHERE TradeDiscPercent IS NOT NULL AND customerID= " & myCustomerID.ToString & " AND mfgID = " & intmfgID.ToString, -100)
                    If dt.Rows.Count > 0 Then
                        lTradeDiscFoundInItem = True
                        lnTradeDisc = Val(dt.Rows(0).Item("TradeDiscPercent").ToString)
                    End If
                End Using
            End If

            ' The customer-wide trade_discount is the last fallback. If it has no row either, the
            ' result stays 0. Example: no item row and a manufacturer rate of 3 gives 3, and this
            ' query is skipped.
            If lTradeDiscFoundInItem = False Then
                Using dt As DataTable = oSQL.openQuery("SELECT TradeDiscPercent FROM trade_discount WHERE TradeDiscPercent IS NOT NULL AND customerID= " & myCustomerID.ToString, -100)
                    If dt.Rows.Count > 0 Then
                        lnTradeDisc = Val(dt.Rows(0).Item("TradeDiscPercent").ToString)
                    End If
                End Using
            End If
            Return lnTradeDisc
            'Find from Parties Detail(item_discount)
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Function

    Private Sub oAEM1_BeforeDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        Try
            ' The message and the cancel are on the same single-line If, so both happen only when
            ' obs is empty.
            If obs.Count = 0 Then MessageBox.Show("No record") : e.Cancel = True
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    Private Sub txtQty_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtQty.Validating
        Try
            ' e.Cancel is not set, so validation is not blocked. A zero or negative quantity only
            ' pulls focus back to txtQty.
            If txtQty.Value <= 0 Then txtQty.Focus()
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    Private Sub txtRemarks_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRemarks.Validated
        Try
            ' The entry is trimmed and upper-cased, so " r " is treated as R and rewritten as "R".
            ' Example: a quantity of 10 becomes 10 free and 0 charged, and the item, trade and
            ' extra discounts are zeroed.
            If txtRemarks.Text.Trim.ToUpper = "R" Then
                txtRemarks.Text = "R"
                txtFree.Text = txtQty.Text
                txtQty.Text = 0
                txtIDiscPer.Text = 0
                txtTDiscPer.Text = 0
                TxtExtraDiscount.Text = 0
                ' R also forces the tax combo to value 38. TxtTaxPercent then takes Val of the
                ' combo's text, and Val gives 0 for text that is not numeric.
                cboTaxPercent.SelectedValue = 38
                TxtTaxPercent.Text = 0
                TxtTaxPercent.Text = Val(cboTaxPercent.Text)
                ' koto() runs only after all the fields above have been set.
                koto()
            ElseIf txtRemarks.Text.Trim.ToUpper = "F" Then
                ' F mirrors R but keeps whatever tax rate the combo already shows.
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
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the per-item working values: no item, a conversion ratio of 1 and an empty reference.
    ''' </summary>
    Private Sub InitiateVariable()
        Try
            tmpItemID = 0
            lnConversionRatio = 1
            myReferance = ""
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    Private Sub btnItem_MouseDown(sender As Object, e As MouseEventArgs) Handles btnItem.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' Only a right-click with a current row whose itemID is positive opens the report.
                If obs.Current("itemID") > 0 Then

                    Dim dt1 As Date
                    Dim dt2 As Date
                    ' dt1 and dt2 are passed to Periodx and then used as the report's start and
                    ' end dates.
                    Call HisabSys.ZENVAREX.DialogTo.Periodx(dt1, dt2)

                    ' The opening value sums prodval for all entries dated before dt1. An empty
                    ' result, as when there are no earlier entries, leaves it 0.
                    Dim objOpVal As Object = oSQL.Run.GetValue("SELECT SUM(prodval) FROM ItemLedger WHERE itemID = " & obs.Current("itemID").ToString & " AND journal_dt < " & dt1.ToSaveSql)
                    Dim dcOpVal As Decimal = 0
                    If Not objOpVal Is Nothing Then If objOpVal.ToString.Length > 0 Then dcOpVal = objOpVal

                    ' The opening quantity sums SignedSaleQty over the same rows before dt1, with
                    ' the same fallback to 0.
                    Dim objOpQty As Object = oSQL.Run.GetValue("SELECT SUM(SignedSaleQty) FROM ItemLedger WHERE itemID = " & obs.Current("itemID").ToString & " AND journal_dt < " & dt1.ToSaveSql)
                    Dim dcOpQty As Decimal = 0
                    If Not objOpQty Is Nothing Then If objOpQty.ToString.Length > 0 Then dcOpQty = objOpQty

                    ' The report receives its parameters in this order: from date, to date,
                    ' opening value, opening quantity.
                    Dim anPList As New ArrayList
                    anPList.Add(dt1)  'From date
                    anPList.Add(dt2)  'To Date
                    anPList.Add(dcOpVal)
                    anPList.Add(dcOpQty)

                    Dim crxAttribs As New sCrystalAttribs
                    With crxAttribs
                        .SetDefault()
                        .WinTitle = "ITEMS LEDGER"
                        .DisplayGroupTree = False
                        .ShowGroupTreeButton = False
                    End With

                    ' The selection formula limits the report to this item and to dates from dt1
                    ' through dt2, both ends included.
                    Call HisabSAP.Reports.Preview("ReportItemsLedger.rpt",
                                      crxAttribs,
                                      "{ItemLedger.itemID} = " & obs.Current("itemID").ToString & " AND {ItemLedger.journal_dt} >= DateTime(" & dt1.ToSaveSql & ") AND {ItemLedger.journal_dt} <= DateTime(" & dt2.ToSaveSql & ")",
                                      anPList)
                    Me.Focus()
                End If
            End If
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
