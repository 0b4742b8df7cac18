' Supports a wholesale GST sales form with lookups and per-customer discounts. When the form is
' shown it reads the customer's credit limit and current due. It also looks up the saved item and
' trade discounts for a customer and item, and fetches the item's last few sales to that customer
' from current-year data or a previous-year connection. Trade discount falls back from item rows
' to manufacturer rows to customer-wide rows. Other handlers guard adding and deleting lines and
' rewrite a line's fields when its remark is R or F. Almost every routine catches its own
' exceptions and reports them through clsCommon.ShowError, so a failure shows an error instead of
' propagating.
Imports System.ComponentModel
Imports HisabSys
Imports HisabSAP
Imports HisabGST.HisabError
Namespace HisabGST
Partial Public Class GaldatecGeneralWholeSaleGST
  Inherits HisabSys.oFormBase


  ''' <summary>
  ''' Saves the percent in txtIDiscPer as the discount for the current customer and the item at
  ''' obs1's current row, only when the user's role allows editing the discount chart; an existing
  ''' row is updated, otherwise one is inserted.
  ''' </summary>
  Private Sub InsertUpdateItemDiscChart()
    If Not LocalUsrRole.EditDiscountChart Then Exit Sub
    Try
      ' Only myItemDisc value 2 writes anything; 1 or any other value leaves item_discount
      ' untouched.
      Select Case myItemDisc
        Case 1
        Case 2
          ' The count for this customer and item decides between update and insert; a Nothing
          ' result skips both.
          Dim itemCount As Object = oSQL.Run.GetValue("SELECT count(customerid) FROM item_discount WHERE customerid= " + _myCustomerID.ToString + " AND itemID = " + obs1.Current("hID").ToString, eConnString.BussinessOrData)
          If itemCount IsNot Nothing Then
            If itemCount > 0 Then
              Dim sql As New sUpdateSQL
              sql.TABLEc = "item_discount"
              sql.SETc = oLIB.GetExpr("idiscPercent", txtIDiscPer.Text.ToString, eDataType.Numeric)
              sql.WHEREc = "customerid= " + _myCustomerID.ToString + " AND itemID = " + obs1.Current("hID").ToString
              Try
                oSQL.Run.UpdateCommand(sql.GetSql)
              Catch ex As Exception
                ' Failures of the write itself are shown here as message plus stack trace and
                ' never reach the outer handler.
                MessageBox.Show(ex.Message)
                MessageBox.Show("Stack Trace: " + vbNewLine + ex.StackTrace)
              Finally
              End Try
            Else
              Try
                ' The percent is formatted with the invariant culture so the SQL text always uses
                ' a period, e.g. 12.5 stays "12.5" instead of "12,5" on a comma-decimal machine.
                oSQL.Run.InsertCommand("item_discount", "customerid,itemID,idiscPercent", _myCustomerID.ToString + "," + CInt(obs1.Current("hID")).ToString + "," + CDec(txtIDiscPer.Value).ToString(System.Globalization.CultureInfo.InvariantCulture), eConnString.BussinessOrData)
              Catch ex As Exception
                MessageBox.Show(ex.Message)
                MessageBox.Show("Stack Trace: " + vbNewLine + ex.StackTrace)
              Finally
              End Try
            End If
          End If
      End Select

    Catch ex As Exception
      clsCommon.ShowError(ex)
    End Try
  End Sub


  Private Sub txtGrossProfit_TextChanged(sender As Object, e As EventArgs) Handles txtGrossProfit.TextChanged
    Try
      ' Negative gross profit turns the disabled box red; zero or more shows yellow-green.
      If txtGrossProfit.Value < 0 Then txtGrossProfit.DisabledColors.BackColor = Color.Red Else txtGrossProfit.DisabledColors.BackColor = Color.YellowGreen
    Catch ex As Exception
      clsCommon.ShowError(ex)
    End Try
  End Sub


  Private Sub GaldatecGeneralWholeSaleGST_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    Try
      ' Available limit is due limit minus present net balance, e.g. limit 50000 with balance
      ' 32000 leaves 18000.
      lnDueLimit = oSQL.Run.GetValue("SELECT N2 FROM accDetails WHERE accID= " + _myCustomerID.ToString)
      lnPresentDue = oSQL.Run.GetValue("SELECT NetBalance FROM AccLedgerList WHERE hID= " + _myCustomerID.ToString)
      lnAvailableLimit = lnDueLimit - lnPresentDue
      ' IsPageOpen is set only after all three lookups succeed; oAEM1_BeforeAdd cancels adds while
      ' it is False, so a failed lookup blocks adding lines.
      IsPageOpen = True
    Catch ex As Exception
      clsCommon.ShowError(ex)
    End Try
    ' With no rows in obs, the "1 = 0" query still gives obs1 the ItemsList columns, so anything
    ' bound to it has a schema either way.
    If obs.Count > 0 Then
      obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " + obs.Current("itemID").ToString, -100)
    Else
      obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0", -100)
    End If
  End Sub
  ''' <summary>
  ''' Opens the stock grid modally and returns its myChoice; on error the function returns 0, the
  ''' Integer default.
  ''' </summary>
  Private Function ShowItemList() As Integer
    Try
      Dim frm As New frmItemListsStockGrid
      frm.ShowDialog()
      frm.Dispose()
      Return frm.myChoice
    Catch ex As Exception
      clsCommon.ShowError(ex)
      Exit Function
    End Try
  End Function
  ''' <summary>
  ''' Returns choice then quantity; if an exception occurs before both are added the list is shorter
  ''' or empty, so callers that index it need to check Count.
  ''' </summary>
  Private Function ShowItemListArray() As System.Collections.ArrayList
    Dim array1 As New System.Collections.ArrayList
    Try
      Dim frm As New frmItemListsStockGrid
      frm.myJournal_Dt = myJournal_Dt
      frm.ShowDialog()
      frm.Dispose()
      array1.Add(frm.myChoice)
      array1.Add(frm.myChoiceQty)
    Catch ex As Exception
      clsCommon.ShowError(ex)
    End Try
    Return array1
  End Function

  ''' <summary>
  ''' Shows up to five most recent sales (dr_side = 0) of the item to this customer, newest first.
  ''' Current-year data is tried first; the previous-year connection is queried only when there are
  ''' none and that connection string is non-blank.
  ''' </summary>
  Private Sub ShowDgvPreviousSales(tmpItemID As Integer)
    Try
      Dim count1 As Integer = 0
      Dim count2 As Integer = 0
      count1 = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " + tmpItemID.ToString + " AND CrAccID = " + _myCustomerID.ToString + " AND dr_side = 0")
      If count1 > 0 Then
        dgvPreviousSales.DataSource = oSQL.openQuery("SELECT TOP(5) journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE dr_side=0 AND CrAccID = '" + _myCustomerID.ToString + "' AND ItemID = " + tmpItemID.ToString + " ORDER BY journal_dt DESC ", eConnString.BussinessOrData, -100)
      Else
        If Len(OOPTION1.ConnPreviousYear.Trim) > 0 Then
          count2 = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID  = " + tmpItemID.ToString + " AND CrAccID = " + _myCustomerID.ToString + " AND dr_side = 0", OOPTION1.ConnPreviousYear)
          If count2 > 0 Then
            Dim coCode As String = ""
            ' Read without a connection argument, unlike the previous-year count just above.
            coCode = oSQL.Run.GetValue("SELECT co_code1 FROM PreviousCompany")
            ' When previous-year rows exist but the code is not 3 characters, the grid is
            ' emptied.
            If Len(coCode.Trim) = 3 Then ' IF PREVIOUS CO-CODE HAS BEEN FILLED UP
              dgvPreviousSales.DataSource = oSQL.openQuery("SELECT TOP(5) journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE dr_side=0 AND CrAccID = " + _myCustomerID.ToString + " AND ItemID = " + tmpItemID.ToString + " ORDER BY journal_dt DESC ", OOPTION1.ConnPreviousYear, Nothing, -100)
            Else
              ' The "WHERE 1 = 0" queries return no rows but keep the column list, so the grid is
              ' cleared without losing its columns.
              dgvPreviousSales.DataSource = oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE 1 = 0", OOPTION1.ConnPreviousYear, Nothing, -100)
            End If ' IF PREVIOUS CO-CODE HAS BEEN FILLED UP
          Else
            dgvPreviousSales.DataSource = oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE 1 = 0", OOPTION1.ConnPreviousYear, Nothing, -100)
          End If 'If count2 > 0 Then
        Else
          dgvPreviousSales.DataSource = oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE 1 = 0", eConnString.BussinessOrData, -100)
        End If
      End If 'If count1 > 0 Then
    Catch ex As Exception
      clsCommon.ShowError(ex)
    End Try
  End Sub

  ''' <summary>
  ''' The IsPageOpen check does not exit, so the max_bill check still runs and may show its message;
  ''' with max_bill 20, an add is refused once 20 rows exist.
  ''' </summary>
  Private Sub oAEM1_BeforeAdd(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeAdd
    Try
      If Not IsPageOpen Then e.Cancel = True
      If DataGridView1.RowCount < OOPTION1.max_bill Then
      Else
        MessageBox.Show("Max Item Reached")
        e.Cancel = True
      End If
    Catch ex As Exception
      clsCommon.ShowError(ex)
    End Try
  End Sub

  Private Sub btnPurchase_Click(sender As Object, e As EventArgs) Handles btnPurchase.Click
    Try
      Dim frm As New frmPurchaseMedicineWholesale
      Opacity = 0.1
      frm.ShowDialog()
      frm.Dispose()
      Opacity = 1
      Me.Focus()
    Catch ex As Exception
      clsCommon.ShowError(ex)
    End Try
  End Sub
  ''' <summary>
  ''' Gives the stored item discount for the customer and item, or 0 when no non-null row exists;
  ''' Val returns 0 for text that does not start with a number.
  ''' </summary>
  Private Function TagItemDiscount(ByVal myCustomerID As Integer, myitemID As Integer) As Decimal
    TagItemDiscount = 0
    Try
      Using dt As DataTable = oSQL.openQuery("SELECT idiscPercent FROM item_discount WHERE customerID= " + myCustomerID.ToString + " AND ItemID = " + myitemID.ToString + " AND idiscPercent IS NOT NULL", -100)
        If dt.Rows.Count > 0 Then
          TagItemDiscount = Val(dt.Rows(0).Item("idiscPercent").ToString)
        End If
      End Using
    Catch ex As Exception
      clsCommon.ShowError(ex)
      Exit Function
    End Try
  End Function

  ''' <summary>
  ''' Resolves trade discount in three tiers, stopping at the first hit: item row, then manufacturer
  ''' row, then customer-wide row. For example, no item row but a manufacturer row of 5 returns 5
  ''' and never reads trade_discount.
  ''' </summary>
  Private Function TagTradeDiscount(ByVal myCustomerID As Integer, myitemID As Integer) As Decimal
    TagTradeDiscount = 0
    Try
      Dim found As Boolean = False
      Dim discValue As Object = oSQL.Run.GetValue("SELECT TradeDiscPercent FROM item_discount WHERE TradeDiscPercent IS NOT NULL AND ItemID = " + myitemID.ToString + " AND customerID= " + myCustomerID.ToString, eConnString.BussinessOrData)
      If IsNothing(discValue) Then
        TagTradeDiscount = 0
        found = False
      Else
        ' An empty string counts as not found, so the search moves on to the manufacturer tier.
        If Len(discValue.ToString) > 0 Then
          found = True
          TagTradeDiscount = discValue
        End If
      End If

      If found = False Then
        Dim mymfgID As Integer = 0
        ' The item's manufacturer selects which mfg_discount row applies to this customer.
        mymfgID = oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " + myitemID.ToString, eConnString.BussinessOrData)
        Using dt As DataTable = oSQL.openQuery("SELECT TradeDiscPercent FROM mfg_discount WHERE TradeDiscPercent IS NOT NULL AND customerID= " + myCustomerID.ToString + " AND mfgID = " + mymfgID.ToString, -100)
          If dt.Rows.Count > 0 Then
            found = True
            TagTradeDiscount = Val(dt.Rows(0).Item("TradeDiscPercent").ToString)
          End If
        End Using
      End If

      If found = False Then
        ' Last tier; if the customer has no row here either, the result stays 0.
        Using dt As DataTable = oSQL.openQuery("SELECT TradeDiscPercent FROM trade_discount WHERE TradeDiscPercent IS NOT NULL AND customerID= " + myCustomerID.ToString, -100)
          If dt.Rows.Count > 0 Then
            TagTradeDiscount = Val(dt.Rows(0).Item("TradeDiscPercent").ToString)
          End If
        End Using
      End If

    Catch ex As Exception
      clsCommon.ShowError(ex)
      Exit Function
    End Try
  End Function
  ''' <summary>
  ''' Refuses deletion when obs has no rows to delete.
  ''' </summary>
  Private Sub oAEM1_BeforeDel(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeDel
    Try
      If obs.Count = 0 Then
        MessageBox.Show("No record")
        e.Cancel = True
        Exit Sub
      End If
    Catch ex As Exception
      clsCommon.ShowError(ex)
    End Try
  End Sub

  ''' <summary>
  ''' A quantity of zero or less only moves focus back; e.Cancel is never set, so validation itself
  ''' does not fail.
  ''' </summary>
  Private Sub txtQty_Validating(sender As Object, e As CancelEventArgs) Handles txtQty.Validating
    Try
      If txtQty.Value > 0 Then
      Else
        txtQty.Focus()
      End If
    Catch ex As Exception
      clsCommon.ShowError(ex)
    End Try
  End Sub

  ''' <summary>
  ''' A remark of R or F, in any case and with surrounding spaces, moves the quantity into free
  ''' quantity, zeroes quantity and every discount, stores the remark in upper case and then calls
  ''' koto. R also sets cboTaxPercent to value 38 before copying its rate; F keeps the current tax
  ''' selection.
  ''' </summary>
  Private Sub txtRemarks_Validated(sender As Object, e As EventArgs) Handles txtRemarks.Validated
    Try
      If txtRemarks.Text.Trim.ToUpper = "R" Then
        txtRemarks.Text = "R"
        txtFree.Text = txtQty.Text
        txtQty.Text = 0
        txtIDiscPer.Text = 0
        txtTDiscPer.Text = 0
        TxtExtraDiscount.Text = 0
        cboTaxPercent.SelectedValue = 38
        TxtTaxPercent.Text = 0
        ' Val takes the leading number of the combo's display text as the tax percent.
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
      clsCommon.ShowError(ex)
    End Try
  End Sub


  ''' <summary>
  ''' Resets the per-line working values: no item, conversion ratio 1 and an empty reference.
  ''' </summary>
  Private Sub InitiateVariable()
    Try
      tmpItemID = 0
      lnConversionRatio = 1
      myReferance = ""
    Catch ex As Exception
      clsCommon.ShowError(ex)
    End Try
  End Sub

  ''' <summary>
  ''' A right-click with an item selected asks for a period and opens the item ledger report for it.
  ''' Opening figures are the sums of prodval and SignedSaleQty over all ledger rows before the
  ''' start date.
  ''' </summary>
  Private Sub btnItem_MouseDown(sender As Object, e As MouseEventArgs) Handles btnItem.MouseDown
    Try
      If e.Button = MouseButtons.Right Then
        If obs.Current("itemID") > 0 Then
          Dim date1 As Date
          Dim date2 As Date
          ZENVAREX.DialogTo.Periodx(date1, date2, ePeriodSpan.DefaultToDefault, eSpanRestrict.RestrictBothDates, True, True)
          Dim obj As Object
          obj = oSQL.Run.GetValue("SELECT SUM(prodval) FROM ItemLedger WHERE itemID = " + obs.Current("itemID").ToString + " AND journal_dt < " + oLIB.Dates.ToSaveSql(date1))
          Dim OpeningStock As Decimal = 0
          If Not obj Is Nothing Then
            ' A SUM over no rows gives an empty value, so the opening figure stays 0.
            If obj.ToString.Length > 0 Then OpeningStock = obj
          End If

          Dim obj1 As Object
          obj1 = oSQL.Run.GetValue("SELECT SUM(SignedSaleQty) FROM ItemLedger WHERE itemID = " + obs.Current("itemID").ToString + " AND journal_dt < " + oLIB.Dates.ToSaveSql(date1))
          Dim OpeningStockR As Decimal = 0
          If Not obj1 Is Nothing Then
            If obj1.ToString.Length > 0 Then OpeningStockR = obj1
          End If

          ' The report receives these four values in this order: start date, end date, opening
          ' prodval, opening SignedSaleQty.
          Dim array As New System.Collections.ArrayList
          array.Add(date1)
          array.Add(date2)
          array.Add(OpeningStock)
          array.Add(OpeningStockR)
          Dim att As New sCrystalAttribs
          With att
            .SetDefault()
            .WinTitle = "ITEMS LEDGER"
            .DisplayGroupTree = False
            .ShowGroupTreeButton = False
          End With 'att
          ' The selection formula includes rows on both the start and the end date.
          Reports.Preview("ReportItemsLedger.rpt", att, "{ItemLedger.itemID} = " + obs.Current("itemID").ToString + " AND {ItemLedger.journal_dt} >= DateTime(" + oLIB.Dates.ToSaveSql(date1) + ") AND {ItemLedger.journal_dt} <= DateTime(" + oLIB.Dates.ToSaveSql(date2) + ")", array)
          Me.Focus()
        End If
      End If
    Catch ex As Exception
      clsCommon.ShowError(ex)
    End Try
  End Sub

End Class
End Namespace
