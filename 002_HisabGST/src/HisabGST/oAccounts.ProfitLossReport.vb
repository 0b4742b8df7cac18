' Builds a two-sided profit and loss statement for a date range as a single DataTable.
' MakeProfitLossAcReport fills a left table with expense-side heads and a right table with
' income-side heads. Each head comes either from a helper amount method or from a grouped
' AccountsLedger query. It then computes gross and net results from the helper amounts and places
' each result on the side its sign dictates. Finally it zips the two tables row by row into
' dtCombined, where the left and right column sets sit side by side, and rows appear only for
' non-zero amounts, so the layout varies with the data.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabGST.HisabError.clsCommon

Namespace HisabGST
Partial Public Class oAccounts

    ''' <summary>
    ''' DtFrom and DtTo go to every period helper and form an inclusive BETWEEN range in the ledger
    ''' queries, while opening stock uses only DtFrom. dtCombined is created before the Try, so a
    ''' table is returned even when an exception occurs, possibly with no columns or only partly
    ''' filled rows.
    ''' </summary>
    Public Function MakeProfitLossAcReport(DtFrom As Date, DtTo As Date) As DataTable
        Dim dtCombined As DataTable = New DataTable("tblCombined")
        Try

            Dim column As DataColumn
            Dim bss As BindingSource = New BindingSource()
            Dim bsp As BindingSource = New BindingSource()
            Dim bsp2 As BindingSource = New BindingSource()
            Dim bsp3 As BindingSource = New BindingSource()
            Dim bsp4 As BindingSource = New BindingSource()
            Dim GrossProfit As Decimal = 0
            Dim NetProfit As Decimal = 0
            Dim purchaseAmt As Decimal = 0
            Dim SalesAmt As Decimal = 0
            Dim openingStk As Decimal = 0
            Dim transportAmt As Decimal = 0
            Dim discountRecd As Decimal = 0
            Dim otheroprInc As Decimal = 0
            Dim directExpAmt As Decimal = 0
            Dim closingStk As Decimal = 0
            Dim discountAlow As Decimal = 0
            Dim otheroprExp As Decimal = 0
            ' totInc and totExp are built only from the main-head helper amounts; the per-ledger
            ' SubHead rows added below are display detail and never enter these totals.
            Dim totInc As Decimal
            Dim totExp As Decimal
            Dim dirIncAmt As Decimal = 0
            Dim indirIncAmt As Decimal = 0
            Dim indirExpAmt As Decimal = 0
            Dim roundOff As Decimal = 0


            ' dtTmpL collects the left (expense) side and dtTmpR the right (income) side. Both
            ' keep the column order sl, MainHead, SubHead, SubHeadValue, MainHeadValue, and the
            ' final merge reads them by index 1 to 4, so reordering these columns would shift data
            ' into the wrong report columns.
            Dim dtTmpL As DataTable = New DataTable("tmp1")
            Dim dtPrim As New DataTable
            Dim dtAmtL As New DataTable
            Dim dtAmtR As New DataTable
            Dim dtPrim2 As New DataTable

            ' sl auto-increments from 1, giving each row an ordinal that is later copied into the
            ' combined table's sl column.
            column = New DataColumn()
            With column
                .DataType = Type.GetType("System.Int32")
                .ColumnName = "sl"
                .AutoIncrement = True
                .AutoIncrementSeed = 1
                .AutoIncrementStep = 1
            End With
            dtTmpL.Columns.Add(column)

            column = New DataColumn()
            With column
                .DataType = Type.GetType("System.String")
                .ColumnName = "MainHead"
                .AllowDBNull = True
            End With
            dtTmpL.Columns.Add(column)

            column = New DataColumn()
            With column
                .DataType = Type.GetType("System.String")
                .ColumnName = "SubHead"
                .AllowDBNull = True
            End With
            dtTmpL.Columns.Add(column)


            column = New DataColumn()
            With column
                .DataType = Type.GetType("System.Decimal")
                .ColumnName = "SubHeadValue"
                .AllowDBNull = True
            End With
            dtTmpL.Columns.Add(column)

            column = New DataColumn()
            With column
                .DataType = Type.GetType("System.Decimal")
                .ColumnName = "MainHeadValue"
                .AllowDBNull = True
            End With
            dtTmpL.Columns.Add(column)

            Dim ds As New DataSet
            ds.Tables.Add(dtTmpL)

            ' Clone copies the schema, including the auto-increment settings, but no rows, so the
            ' right side starts empty with columns identical to the left.
            Dim dtTmpR As DataTable = dtTmpL.Clone
            dtTmpR.TableName = "tmp2"
            ds.Tables.Add(dtTmpR)
            Dim bssL As New BindingSource()
            bssL.DataSource = dtTmpL

            ' Opening stock is the sum of OpeningStock() and PreviousStock(DtFrom); it depends
            ' only on the start date, not on DtTo.
            openingStk = OpeningStock() + PreviousStock(DtFrom)
            If openingStk <> 0 Then
                ' Each heading row fills only MainHead and MainHeadValue, leaving the SubHead
                ' columns DBNull. The values of the detached NewRow are added through its
                ' ItemArray, and zero amounts are skipped so empty heads never appear.
                With dtTmpL.NewRow
                    .Item("MainHead") = "Opening Stock"
                    .Item("MainHeadValue") = openingStk
                    dtTmpL.Rows.Add(.ItemArray)
                End With
            End If

            ' Purchases, transportation, other operating expenses, discount allowed and direct
            ' expense follow the same pattern over DtFrom to DtTo, and their non-zero totals are
            ' listed on the left in that order.
            purchaseAmt = PurchaseAmount(DtFrom, DtTo)
            If purchaseAmt <> 0 Then
                With dtTmpL.NewRow
                    .Item("MainHead") = "Purchase Accounts"
                    .Item("MainHeadValue") = purchaseAmt
                    dtTmpL.Rows.Add(.ItemArray)
                End With
            End If

            transportAmt = Transportation(DtFrom, DtTo)
            If transportAmt <> 0 Then
                With dtTmpL.NewRow
                    .Item("MainHead") = "Transportation or Carriage"
                    .Item("MainHeadValue") = transportAmt
                    dtTmpL.Rows.Add(.ItemArray)
                End With
            End If

            otheroprExp = OtherOperatingExpense(DtFrom, DtTo)
            If otheroprExp <> 0 Then
                With dtTmpL.NewRow
                    .Item("MainHead") = "Other Operating Expenses"
                    .Item("MainHeadValue") = otheroprExp
                    dtTmpL.Rows.Add(.ItemArray)
                End With
            End If

            discountAlow = DiscountAllowed(DtFrom, DtTo)
            If discountAlow <> 0 Then
                With dtTmpL.NewRow
                    .Item("MainHead") = "Discount Allowed"
                    .Item("MainHeadValue") = discountAlow
                    dtTmpL.Rows.Add(.ItemArray)
                End With
            End If


            directExpAmt = DirectExpence(DtFrom, DtTo)
            If directExpAmt <> 0 Then
                With dtTmpL.NewRow
                    .Item("MainHead") = "Direct Expense"
                    .Item("MainHeadValue") = directExpAmt
                    dtTmpL.Rows.Add(.ItemArray)
                End With
            End If


            ' Sums level 33 ledger entries per debit account name within the inclusive date range
            ' and lists them as SubHead detail on the left. The stored sign is kept here, whereas
            ' the level 31 and 32 queries below negate it.
            bsp2.DataSource = oSQL.openQuery("SELECT DrAccNm as nm,SUM(amount) AS amount FROM AccountsLedger WHERE PrimaryLavelID=33 AND ( journal_dt BETWEEN " + oLIB.Dates.ToSaveSql(DtFrom.ToLongDateString()) + " AND " + oLIB.Dates.ToSaveSql(DtTo.ToLongDateString()) + ") GROUP BY DrAccNm", eConnString.BussinessOrData, -100)

            dtAmtL = CType(bsp2.DataSource, DataTable)
            If dtAmtL.Rows.Count > 0 Then
                For li As Integer = 0 To dtAmtL.Rows.Count - 1
                    Dim LedName As String = ""
                    Dim LedAmt As Decimal = 0
                    LedName = dtAmtL.Rows(li).Item("nm").ToString
                    ' A NULL sum becomes 0 and is then skipped by the following test, so an
                    ' account netting to zero produces no detail row.
                    LedAmt = IIf(IsDBNull(dtAmtL.Rows(li).Item("amount")), 0, dtAmtL.Rows(li).Item("amount"))
                    If LedAmt <> 0 Then

                        With dtTmpL.NewRow
                            .Item("SubHead") = LedName
                            .Item("SubHeadValue") = LedAmt
                            dtTmpL.Rows.Add(.ItemArray)
                        End With

                    End If
                Next
            End If

            ' Income-side rows go to dtTmpR in this order: sales, discount received, other
            ' operating income, direct income, level 31 detail, then closing stock. The order rows
            ' are added here is the order they appear in the report.
            SalesAmt = SalesAmount(DtFrom, DtTo)
            If SalesAmt <> 0 Then
                With dtTmpR.NewRow
                    .Item("MainHead") = "Sales"
                    .Item("MainHeadValue") = SalesAmt
                    dtTmpR.Rows.Add(.ItemArray)
                End With
            End If

            discountRecd = DiscountReceived(DtFrom, DtTo)
            If discountRecd <> 0 Then

                With dtTmpR.NewRow
                    .Item("MainHead") = "Discount Received"
                    .Item("MainHeadValue") = discountRecd
                    dtTmpR.Rows.Add(.ItemArray)
                End With

            End If

            otheroprInc = OtherOperatingIncome(DtFrom, DtTo)
            If otheroprInc <> 0 Then

                With dtTmpR.NewRow
                    .Item("MainHead") = "Other Operating Income"
                    .Item("MainHeadValue") = otheroprInc
                    dtTmpR.Rows.Add(.ItemArray)
                End With


            End If


            dirIncAmt = DirectIncome(DtFrom, DtTo)
            If dirIncAmt <> 0 Then

                With dtTmpR.NewRow
                    .Item("MainHead") = "Direct Income"
                    .Item("MainHeadValue") = dirIncAmt
                    dtTmpR.Rows.Add(.ItemArray)
                End With
            End If

            ' Level 31 sums are negated through SUM(-1 * amount), so an account whose entries
            ' total -500 appears as 500 in the right-side detail.
            bsp.DataSource = oSQL.openQuery("SELECT DrAccNm as nm,SUM(-1 * amount) AS amount FROM AccountsLedger WHERE PrimaryLavelID=31 AND ( journal_dt BETWEEN " + oLIB.Dates.ToSaveSql(DtFrom.ToLongDateString()) + " AND " + oLIB.Dates.ToSaveSql(DtTo.ToLongDateString()) + ") GROUP BY DrAccNm", eConnString.BussinessOrData, -100)

            dtPrim = CType(bsp.DataSource, DataTable)
            If dtPrim.Rows.Count > 0 Then
                For ri As Integer = 0 To dtPrim.Rows.Count - 1
                    Dim LedName As String = ""
                    Dim LedAmt As Decimal = 0
                    LedName = dtPrim.Rows(ri).Item("nm").ToString
                    LedAmt = IIf(IsDBNull(dtPrim.Rows(ri).Item("amount")), 0, dtPrim.Rows(ri).Item("amount"))
                    If LedAmt <> 0 Then

                        With dtTmpR.NewRow
                            .Item("SubHead") = LedName
                            .Item("SubHeadValue") = LedAmt
                            dtTmpR.Rows.Add(.ItemArray)
                        End With

                    End If
                Next
            End If


            ' Closing stock is the last income row before the gross line and is the only entry on
            ' this side that counts toward totInc after the ledger detail.
            closingStk = ClosingStock(DtFrom, DtTo)
            If closingStk <> 0 Then

                With dtTmpR.NewRow
                    .Item("MainHead") = "Closing Stock"
                    .Item("MainHeadValue") = closingStk
                    dtTmpR.Rows.Add(.ItemArray)
                End With

            End If


            ' Worked case: sales 1000 plus closing stock 200 give totInc 1200, and opening stock
            ' 300 plus purchases 600 give totExp 900, so GrossProfit is 300.
            totInc = SalesAmt + discountRecd + otheroprInc + dirIncAmt + closingStk
            totExp = openingStk + indirExpAmt + purchaseAmt + transportAmt + otheroprExp + discountAlow + directExpAmt

            GrossProfit = totInc - totExp
            ' A non-negative gross result is written on the left as Gross Profit c/o, so a zero
            ' result still produces a row. A negative result goes to the right as Gross Loss c/o
            ' with its sign flipped, so -100 shows as 100.
            If GrossProfit >= 0 Then
                With dtTmpL.NewRow
                    .Item("MainHead") = "Gross Profit c/o"
                    .Item("MainHeadValue") = GrossProfit
                    dtTmpL.Rows.Add(.ItemArray)
                End With
            Else
                With dtTmpR.NewRow
                    .Item("MainHead") = "Gross Loss c/o"
                    .Item("MainHeadValue") = -1 * GrossProfit
                    dtTmpR.Rows.Add(.ItemArray)
                End With
            End If

            ' Indirect income is fetched after the gross line, so it is listed below that line on
            ' the right.
            indirIncAmt = InDirectIncomeAmount(DtFrom, DtTo)
            If indirIncAmt <> 0 Then
                With dtTmpR.NewRow
                    .Item("MainHead") = "Indirect Income"
                    .Item("MainHeadValue") = indirIncAmt
                    dtTmpR.Rows.Add(.ItemArray)
                End With
            End If

            ' Level 32 detail is negated like level 31 and listed on the right after Indirect
            ' Income.
            bsp3.DataSource = oSQL.openQuery("SELECT DrAccNm as nm,SUM(-1 * amount) AS amount FROM AccountsLedger WHERE PrimaryLavelID=32 AND ( journal_dt BETWEEN " + oLIB.Dates.ToSaveSql(DtFrom.ToLongDateString()) + " AND " + oLIB.Dates.ToSaveSql(DtTo.ToLongDateString()) + ") GROUP BY DrAccNm", eConnString.BussinessOrData, -100)
            dtAmtR = CType(bsp3.DataSource, DataTable)
            If dtAmtR.Rows.Count > 0 Then
                For pi As Integer = 0 To dtAmtR.Rows.Count - 1
                    Dim LedName As String = ""
                    Dim LedAmt As Decimal = 0
                    LedName = dtAmtR.Rows(pi).Item("nm").ToString
                    LedAmt = IIf(IsDBNull(dtAmtR.Rows(pi).Item("amount")), 0, dtAmtR.Rows(pi).Item("amount"))
                    If LedAmt <> 0 Then
                        With dtTmpR.NewRow
                            .Item("SubHead") = LedName
                            .Item("SubHeadValue") = LedAmt
                            dtTmpR.Rows.Add(.ItemArray)
                        End With
                    End If
                Next
            End If

            ' This is the indirect expense figure subtracted in NetProfit, and its row is placed
            ' on the left after the gross line.
            Dim indirExpSec As Decimal = 0
            indirExpSec = InDirectExpenceAmount(DtFrom, DtTo)
            If indirExpSec <> 0 Then
                With dtTmpL.NewRow
                    .Item("MainHead") = "Indirect Expense"
                    .Item("MainHeadValue") = indirExpSec
                    dtTmpL.Rows.Add(.ItemArray)
                End With
            End If
            'indirect exp from different ledger
            bsp4.DataSource = oSQL.openQuery("SELECT DrAccNm as nm,SUM(amount) AS amount FROM AccountsLedger WHERE PrimaryLavelID=34 AND ( journal_dt BETWEEN " + oLIB.Dates.ToSaveSql(DtFrom.ToLongDateString()) + " AND " + oLIB.Dates.ToSaveSql(DtTo.ToLongDateString()) + ") GROUP BY DrAccNm", eConnString.BussinessOrData, -100)

            ' Level 34 detail keeps its stored sign like level 33 and is listed on the left under
            ' Indirect Expense.
            dtPrim2 = CType(bsp4.DataSource, DataTable)
            If dtPrim2.Rows.Count > 0 Then
                For li As Integer = 0 To dtPrim2.Rows.Count - 1
                    Dim LedName As String = ""
                    Dim LedAmt As Decimal = 0
                    LedName = dtPrim2.Rows(li).Item("nm").ToString
                    LedAmt = IIf(IsDBNull(dtPrim2.Rows(li).Item("amount")), 0, dtPrim2.Rows(li).Item("amount"))
                    If LedAmt <> 0 Then
                        With dtTmpL.NewRow
                            .Item("SubHead") = LedName
                            .Item("SubHeadValue") = LedAmt
                            dtTmpL.Rows.Add(.ItemArray)
                        End With
                    End If
                Next
            End If

            ' A positive round-off balance goes on the left; a negative one goes on the right with
            ' its sign flipped; zero adds no row. Either way it is subtracted in NetProfit, so
            ' 0.30 lowers net profit by 0.30 and -0.30 raises it by 0.30.
            roundOff = RoundOffBal(DtFrom, DtTo)
            If roundOff > 0 Then
                With dtTmpL.NewRow
                    .Item("MainHead") = "Round Off"
                    .Item("MainHeadValue") = roundOff
                    dtTmpL.Rows.Add(.ItemArray)
                End With
            End If

            If roundOff < 0 Then
                With dtTmpR.NewRow
                    .Item("MainHead") = "Round Off"
                    .Item("MainHeadValue") = -1 * roundOff
                    dtTmpR.Rows.Add(.ItemArray)
                End With
            End If
            'end of indirect group-34

            NetProfit = GrossProfit + indirIncAmt - indirExpSec - roundOff
            ' Net result is GrossProfit plus indirect income, minus indirect expense and
            ' round-off: gross 300, income 50, expense 120 and round-off 0.30 give 229.70, written
            ' on the left as Net Profit c/o. A negative result goes to the right as Net Loss c/o
            ' with its sign flipped.
            If NetProfit >= 0 Then
                With dtTmpL.NewRow
                    .Item("MainHead") = "Net Profit c/o"
                    .Item("MainHeadValue") = NetProfit
                    dtTmpL.Rows.Add(.ItemArray)
                End With
            Else
                With dtTmpR.NewRow
                    .Item("MainHead") = "Net Loss c/o"
                    .Item("MainHeadValue") = -1 * NetProfit
                    dtTmpR.Rows.Add(.ItemArray)
                End With
            End If

            ' The combined table repeats the single-side columns and adds a second set with the
            ' suffix 2 for the right side, giving nine columns per report line.
            column = New DataColumn()
            With column
                .DataType = Type.GetType("System.Int32")
                .ColumnName = "sl"
                .AutoIncrement = True
                .AutoIncrementSeed = 1
                .AutoIncrementStep = 1
            End With
            dtCombined.Columns.Add(column)

            column = New DataColumn()
            With column
                .DataType = Type.GetType("System.String")
                .ColumnName = "MainHead"
                .AllowDBNull = True
            End With
            dtCombined.Columns.Add(column)

            column = New DataColumn()
            With column
                .DataType = Type.GetType("System.String")
                .ColumnName = "SubHead"
                .AllowDBNull = True
            End With
            dtCombined.Columns.Add(column)

            column = New DataColumn()
            With column
                .DataType = Type.GetType("System.Decimal")
                .ColumnName = "SubHeadValue"
                .AllowDBNull = True
            End With
            dtCombined.Columns.Add(column)

            column = New DataColumn()
            With column
                .DataType = Type.GetType("System.Decimal")
                .ColumnName = "MainHeadValue"
                .AllowDBNull = True
            End With
            dtCombined.Columns.Add(column)

            column = New DataColumn()
            With column
                .DataType = Type.GetType("System.String")
                .ColumnName = "MainHead2"
                .AllowDBNull = True
            End With
            dtCombined.Columns.Add(column)

            column = New DataColumn()
            With column
                .DataType = Type.GetType("System.String")
                .ColumnName = "SubHead2"
                .AllowDBNull = True
            End With
            dtCombined.Columns.Add(column)


            column = New DataColumn()
            With column
                .DataType = Type.GetType("System.Decimal")
                .ColumnName = "SubHeadValue2"
                .AllowDBNull = True
            End With
            dtCombined.Columns.Add(column)

            column = New DataColumn()
            With column
                .DataType = Type.GetType("System.Decimal")
                .ColumnName = "MainHeadValue2"
                .AllowDBNull = True
            End With
            dtCombined.Columns.Add(column)

            ' The combined table gets as many rows as the longer side, and equal counts take the
            ' right branch, which yields the same number. Each sl is copied from that side, so 7
            ' left rows and 5 right rows produce 7 combined rows.
            If dtTmpL.Rows.Count > dtTmpR.Rows.Count Then
                For i As Integer = 0 To dtTmpL.Rows.Count - 1
                    Dim drfin As DataRow
                    drfin = dtCombined.NewRow()
                    drfin.Item("sl") = dtTmpL.Rows(i).Item(0)
                    dtCombined.Rows.Add(drfin)
                Next
            Else
                For i As Integer = 0 To dtTmpR.Rows.Count - 1
                    Dim drfin As DataRow
                    drfin = dtCombined.NewRow()
                    drfin.Item("sl") = dtTmpR.Rows(i).Item(0)
                    dtCombined.Rows.Add(drfin)
                Next
            End If


            ' Left values are copied by position into the first column set, row i to row i, so
            ' left row i and right row i share a report line even when they are unrelated.
            If dtTmpL.Rows.Count > 0 Then
                For i As Integer = 0 To dtTmpL.Rows.Count - 1
                    dtCombined.Rows(i).Item("MainHead") = dtTmpL.Rows(i).Item(1)
                    dtCombined.Rows(i).Item("SubHead") = dtTmpL.Rows(i).Item(2)
                    dtCombined.Rows(i).Item("SubHeadValue") = dtTmpL.Rows(i).Item(3)
                    dtCombined.Rows(i).Item("MainHeadValue") = dtTmpL.Rows(i).Item(4)
                Next
            End If

            ' Right values fill the suffix-2 columns, and the shorter side leaves DBNull in its
            ' remaining combined rows, for example rows 5 and 6 in the 7-versus-5 case.
            If dtTmpR.Rows.Count > 0 Then
                For i As Integer = 0 To dtTmpR.Rows.Count - 1
                    dtCombined.Rows(i).Item("MainHead2") = dtTmpR.Rows(i).Item(1)
                    dtCombined.Rows(i).Item("SubHead2") = dtTmpR.Rows(i).Item(2)
                    dtCombined.Rows(i).Item("SubHeadValue2") = dtTmpR.Rows(i).Item(3)
                    dtCombined.Rows(i).Item("MainHeadValue2") = dtTmpR.Rows(i).Item(4)
                Next
            End If

        Catch ex As Exception
            ' The exception is reported through ShowError and not rethrown, so control falls
            ' through to the return with whatever dtCombined holds at that point.
            ShowError(ex)
        End Try
        Return dtCombined
    End Function

End Class
End Namespace
