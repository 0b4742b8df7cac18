' Fills a dashboard of totals for a date range chosen with two pickers. On load both pickers take
' the system default date. Clicking search first resets most figure labels to zero. It then runs a
' fixed sequence of aggregate queries through oSQL.openQuery, and each query writes one rounded
' figure into its own label. The figures cover sales and sales returns, purchases and purchase
' returns, a per-item margin, balances before and through the range, and receipts and payments
' selected by ledger level IDs.
Imports HisabSys

Namespace HisabGST
Public Class frmDashBoard
    ''' <summary>
    ''' Both pickers start on the same default date, so a search run straight away covers that
    ''' single day. KeyPreview makes the form see key presses before the focused control does.
    ''' </summary>
    Private Sub frmDashBoard_Load(sender As Object, e As EventArgs) Handles Me.Load
        dtFrom.Value = SystemData.Master.Default_dt
        dtTo.Value = SystemData.Master.Default_dt
        Me.KeyPreview = True
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' Every query feeds a label directly. If one query throws, the remaining queries do not
        ' run. Labels already filled keep their new values, and the rest show zero.
        Try
            ' One table variable is reused, and each openQuery result replaces the previous one
            ' before it is read.
            Dim oData As DataTable = Nothing
            Dim sSql As String = ""
            ' LabelSp1 is not reset here. It is filled from count(), which returns a number even
            ' when no rows match, so a successful first query always overwrites it.
            LabelSp2.Text = "0" : LabelSp3.Text = "0" : LabelSp4.Text = "0" : LabelSp5.Text = "0"
            LabelSp7.Text = "0" : LabelSp8.Text = "0" : LabelSp9.Text = "0" : LabelSp19.Text = "0"
            LabelSp13.Text = "0" : LabelSp14.Text = "0" : LabelSp15.Text = "0" : LabelSp17.Text = "0"


            'Sale Information TotalBill, GrossAmt, NetSales, NetPurchase
            sSql = "select count(journal_dt) as TotalBill, sum(GrossAmt) as GrossAmt, sum(Sales) as NetSales, sum(Pvalue) as NetPurchase
                                    from SalesProfit
                                    where journal_dt between " & oLIB.Dates.ToSaveSql(dtFrom.Value.ToShortDateString) & " And " & oLIB.Dates.ToSaveSql(dtTo.Value.ToShortDateString)

            ' Between is inclusive at both ends, and ToShortDateString drops the pickers' time of
            ' day, so whole days are compared. An aggregate over no rows gives one row of NULLs,
            ' and a NULL leaves its label at the zero set before the queries run.
            oData = oSQL.openQuery(sSql)
            If oData.Rows.Count > 0 Then
                If Not IsDBNull(oData.Rows(0)("TotalBill")) Then
                    ' Math.Round to two places rounds a midpoint to the even digit, so 0.125 shows
                    ' as 0.12, not 0.13.
                    LabelSp1.Text = Math.Round(oData.Rows(0)("TotalBill"), 2).ToString
                End If
                If Not IsDBNull(oData.Rows(0)("GrossAmt")) Then
                    LabelSp2.Text = Math.Round(oData.Rows(0)("GrossAmt"), 2).ToString
                End If
                If Not IsDBNull(oData.Rows(0)("NetSales")) Then
                    LabelSp3.Text = Math.Round(oData.Rows(0)("NetSales"), 2).ToString
                End If
            End If


            ' The margin comes from rows with dr_side 0 and is (TaxRate minus prate) times totqty.
            ' For example, TaxRate 120, prate 100 and totqty 3 add 60 to the total.
            sSql = "select SUM((TaxRate-prate)*totqty) as profit from ItemLedger where dr_side = 0 and journal_dt between " & oLIB.Dates.ToSaveSql(dtFrom.Value.ToShortDateString) & " And " & oLIB.Dates.ToSaveSql(dtTo.Value.ToShortDateString)
            oData = oSQL.openQuery(sSql)
            If oData.Rows.Count > 0 Then
                If Not IsDBNull(oData.Rows(0)("profit")) Then
                    LabelSp5.Text = Math.Round(oData.Rows(0)("profit"), 2).ToString
                End If
            End If

            ' Returns are summed as GrossAmt from their own table. They are shown separately and
            ' not subtracted from the sales figures above.
            sSql = "select sum(GrossAmt) as ReturnValue from SalesReturn where journal_dt between " & oLIB.Dates.ToSaveSql(dtFrom.Value.ToShortDateString) & " And " & oLIB.Dates.ToSaveSql(dtTo.Value.ToShortDateString)
            oData = oSQL.openQuery(sSql)
            If oData.Rows.Count > 0 Then
                If Not IsDBNull(oData.Rows(0)("ReturnValue")) Then
                    LabelSp4.Text = Math.Round(oData.Rows(0)("ReturnValue"), 2).ToString
                End If
            End If


            'Purchase
            sSql = "select sum(GrossAmt) as PurchaseValue from Purchase where journal_dt between " & oLIB.Dates.ToSaveSql(dtFrom.Value.ToShortDateString) & " And " & oLIB.Dates.ToSaveSql(dtTo.Value.ToShortDateString)
            oData = oSQL.openQuery(sSql)
            If oData.Rows.Count > 0 Then
                If Not IsDBNull(oData.Rows(0)("PurchaseValue")) Then
                    LabelSp7.Text = Math.Round(oData.Rows(0)("PurchaseValue"), 2).ToString
                End If
            End If
            sSql = "select sum(GrossAmt) as PurchaseReturnValue from PurchaseReturn where journal_dt between " & oLIB.Dates.ToSaveSql(dtFrom.Value.ToShortDateString) & " And " & oLIB.Dates.ToSaveSql(dtTo.Value.ToShortDateString)
            oData = oSQL.openQuery(sSql)
            If oData.Rows.Count > 0 Then
                If Not IsDBNull(oData.Rows(0)("PurchaseReturnValue")) Then
                    LabelSp8.Text = Math.Round(oData.Rows(0)("PurchaseReturnValue"), 2).ToString
                End If
            End If


            'Opening 
            sSql = "SELECT SUM(amount) as Opening FROM AccountsLedger WHERE DrPrimaryLavelID = 27 AND journal_dt < " & oLIB.Dates.ToSaveSql(dtFrom.Value.ToShortDateString)
            ' Opening uses a strict less-than on the From date and has no lower bound, so it is
            ' the running total of every earlier row with DrPrimaryLavelID 27.
            oData = oSQL.openQuery(sSql)
            If Not IsDBNull(oData.Rows.Count) And oData.Rows.Count > 0 Then
                If Not IsDBNull(oData.Rows(0)("Opening")) Then
                    LabelSp9.Text = Math.Round(oData.Rows(0)("Opening"), 2).ToString
                End If
            End If


            'Closing
            sSql = "SELECT SUM(amount) as Closing FROM AccountsLedger WHERE DrPrimaryLavelID = 27 AND journal_dt <= " & oLIB.Dates.ToSaveSql(dtTo.Value.ToShortDateString)
            ' Closing uses less-than-or-equal on the To date, so Closing minus Opening equals the
            ' movement of those rows inside the range.
            oData = oSQL.openQuery(sSql)
            If Not IsDBNull(oData.Rows.Count) And oData.Rows.Count > 0 Then
                If Not IsDBNull(oData.Rows(0)("Closing")) Then
                    LabelSp19.Text = Math.Round(oData.Rows(0)("Closing"), 2).ToString
                End If
            End If


            'Cash Receive and Payment
            sSql = "select sum(dr_amt) as Receive from AccountsLedger where DrPrimaryLavelID = 27 and dr_side = 1 and journal_dt between " & oLIB.Dates.ToSaveSql(dtFrom.Value.ToShortDateString) & " And " & oLIB.Dates.ToSaveSql(dtTo.Value.ToShortDateString)
            ' Receipts sum dr_amt for dr_side 1 rows debiting level 27. The payment query below
            ' takes the same rows on the credit level instead.
            oData = oSQL.openQuery(sSql)
            If Not IsDBNull(oData.Rows.Count) And oData.Rows.Count > 0 Then
                If Not IsDBNull(oData.Rows(0)("Receive")) Then
                    LabelSp13.Text = Math.Round(oData.Rows(0)("Receive"), 2).ToString
                End If
            End If
            sSql = "select sum(dr_amt) as Payment from AccountsLedger where CrPrimaryLavelID = 27 and dr_side = 1 and journal_dt between " & oLIB.Dates.ToSaveSql(dtFrom.Value.ToShortDateString) & " And " & oLIB.Dates.ToSaveSql(dtTo.Value.ToShortDateString)
            oData = oSQL.openQuery(sSql)
            If oData.Rows.Count > 0 Then
                If Not IsDBNull(oData.Rows(0)("Payment")) Then
                    LabelSp14.Text = Math.Round(oData.Rows(0)("Payment"), 2).ToString
                End If
            End If


            'Bank Receive and Payment
            sSql = "select sum(dr_amt) As Receive
                    from AccountsLedger 
                    where ((EntryType = 'Receive' and dr_side = 1 and (DrPrimaryLavelID = 17 or DrPrimaryLavelID = 28))
                    or (EntryType = 'Contra' and dr_side = 0 and (CrPrimaryLavelID = 17 or CrPrimaryLavelID = 28)))
                    and journal_dt between " & oLIB.Dates.ToSaveSql(dtFrom.Value.ToShortDateString) & " And " & oLIB.Dates.ToSaveSql(dtTo.Value.ToShortDateString)
            ' Bank receipts join two kinds of entry: Receive entries debiting level 17 or 28 on
            ' dr_side 1, and Contra entries crediting 17 or 28 on dr_side 0.
            oData = oSQL.openQuery(sSql)
            If oData.Rows.Count > 0 Then
                If Not IsDBNull(oData.Rows(0)("Receive")) Then
                    LabelSp15.Text = Math.Round(oData.Rows(0)("Receive"), 2).ToString
                End If
            End If

            ' Bank payments mirror the receipt query with debit and credit levels swapped, but
            ' they sum amount where the receipt query sums dr_amt.
            sSql = "select sum(amount) As Payment
                    from AccountsLedger 
                    where ((EntryType = 'Payment' and dr_side = 1 and (CrPrimaryLavelID = 17 or CrPrimaryLavelID = 28))
                    or (EntryType = 'Contra' and dr_side = 0 and (DrPrimaryLavelID = 17 or DrPrimaryLavelID = 28)))
                    and journal_dt between " & oLIB.Dates.ToSaveSql(dtFrom.Value.ToShortDateString) & " And " & oLIB.Dates.ToSaveSql(dtTo.Value.ToShortDateString)
            oData = oSQL.openQuery(sSql)
            If oData.Rows.Count > 0 Then
                If Not IsDBNull(oData.Rows(0)("Payment")) Then
                    LabelSp17.Text = Math.Round(oData.Rows(0)("Payment"), 2).ToString
                End If
            End If


        Catch ex As Exception
            ' Only the exception text is shown, and the labels are left as they stood when the
            ' failing query stopped the run.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
End Namespace
