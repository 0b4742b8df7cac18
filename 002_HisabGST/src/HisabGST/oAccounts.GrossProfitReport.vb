' Builds a gross profit statement for a date range as one side-by-side DataTable. Opening and
' closing stock come from a stored procedure's output parameters, and head totals come from amount
' functions of this same class. Per-account detail rows come from two grouped ledger queries.
' Debit entries collect in a left table and credit entries in a right table with the same schema.
' A balancing gross profit or loss row is added to the side that needs it, and the two tables are
' zipped row by row into the returned table. Errors are shown to the user instead of being thrown,
' so callers may receive a partial or empty table.
Imports System.Data.SqlTypes
Imports HisabSys.DataMaster

Namespace HisabGST
Partial Public Class oAccounts
    ''' <summary>
    ''' Both dates go to every source, and the two ledger queries use only their date part. The
    ''' result has one row per line of the longer side.
    ''' </summary>
    Public Function MakeGrossProfitReport(ByVal DtFrom As Date, ByVal DtTo As Date) As DataTable
        ' Created outside the Try so the outer Catch still leaves something to return; after an
        ' early failure it may have no columns or only some rows.
        Dim tmpDt As New DataTable("tblCombined")
        Try

            Dim myCol As DataColumn
            Dim CompanyBindingSource As New BindingSource
            Dim PurchBindingSource As New BindingSource

            Dim AmountBindingSource As New BindingSource
            Dim CashAmountBindingSource As New BindingSource
            Dim BankAmountBindingSource As New BindingSource

            Dim BankAmount As Decimal = 0
            Dim CashAmount As Decimal = 0
            Dim OpeningStockAmount As Decimal = 0
            Dim ClosingStockAmount As Decimal = 0

            Dim OpeningStock As Decimal
            Dim SalesAmount As Decimal
            Dim PurchaseAmount As Decimal
            Dim InputGSTAmount As Decimal
            Dim Transportation As Decimal
            Dim DirectExpence As Decimal
            Dim OutputGSTAmount As Decimal
            Dim DirectIncome As Decimal

            Dim GrandTotal, TotalDebit As Decimal
            Dim TotalCredit As Decimal
            Dim NetProfit As Decimal
            ' The stock lookup has its own Try, so a failure here is reported and the rest of the
            ' report is still built with both stock amounts at zero.
            Try
                ' Indexes 0 and 2 are read below as a status flag and a message, and 5 and 6 as
                ' the two stock outputs. This holds only if the collection starts with three
                ' entries, which puts the four parameters added here at indexes 3 through 6.
                Dim SqlPrms As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
                Dim SqlPrmFrom As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@DateFrom", SqlDbType.Date, DtFrom, ParameterDirection.Input)
                Dim SqlPrmTo As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@DateTo", SqlDbType.Date, DtTo, ParameterDirection.Input)
                ' These are declared as Money output parameters, and their values are read back
                ' from the list after the call.
                Dim SqlPrmOpeningStock As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@OpeningStock", SqlDbType.Money, 0.0, ParameterDirection.Output)
                Dim SqlPrmClosingStock As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ClosingStock", SqlDbType.Money, 0.0, ParameterDirection.Output)

                SqlPrms.Add(SqlPrmFrom)
                SqlPrms.Add(SqlPrmTo)
                SqlPrms.Add(SqlPrmOpeningStock)
                SqlPrms.Add(SqlPrmClosingStock)

                oSQL.Paramertic.RunStored("usp_Opening_N_Closing_Stock", HisabSys.eConnString.BussinessOrData, SqlPrms, -100)
                ' A false status flag means the procedure reported failure. Its message is shown,
                ' and both stock amounts stay at their initial zero.
                If CType(SqlPrms(0).SqlValue, SqlBoolean) = SqlBoolean.False Then
                    MessageBox.Show(SqlPrms(2).Value.ToString)
                Else
                    ' The length of the text serves as a truth value. A NULL output comes back as
                    ' DBNull, whose text is empty, so the amount falls back to zero instead of
                    ' failing the conversion to Decimal.
                    If Len(SqlPrms(5).Value.ToString) Then
                        OpeningStockAmount = SqlPrms(5).Value
                    Else
                        OpeningStockAmount = 0.0
                    End If
                    If Len(SqlPrms(6).Value.ToString) Then
                        ClosingStockAmount = SqlPrms(6).Value
                    Else
                        ClosingStockAmount = 0.0
                    End If
                End If
            Catch ex As Exception
                HisabGST.HisabError.clsCommon.ShowError(ex)
            End Try
            ' TableLeft collects the debit side and TableRight2 the credit side. TableRight and
            ' Tmptmp only receive query results.
            Dim TableLeft As New DataTable("tmp1")
            Dim TableRight As New DataTable
            Dim Tmptmp As New DataTable
            ' The column order sl, MainHead, SubHead, SubHeadValue, MainHeadValue matters because
            ' every row below is filled by index 0 to 4.
            myCol = New DataColumn
            With myCol
                .DataType = System.Type.GetType("System.Int32")
                .ColumnName = "sl"
                ' Auto-increment numbers each added row from 1. That serial is later copied into
                ' the combined table.
                .AutoIncrement = True
                .AutoIncrementSeed = 1
                .AutoIncrementStep = 1
            End With
            TableLeft.Columns.Add(myCol)
            myCol = New DataColumn
            With myCol
                .DataType = System.Type.GetType("System.String")
                .ColumnName = "MainHead"
                .AllowDBNull = True
            End With
            TableLeft.Columns.Add(myCol)
            myCol = New DataColumn
            With myCol
                .DataType = System.Type.GetType("System.String")
                .ColumnName = "SubHead"
                .AllowDBNull = True
            End With
            TableLeft.Columns.Add(myCol)
            myCol = New DataColumn
            With myCol
                .DataType = System.Type.GetType("System.Decimal")
                .ColumnName = "SubHeadValue"
                .AllowDBNull = True
            End With
            TableLeft.Columns.Add(myCol)
            myCol = New DataColumn
            With myCol
                .DataType = System.Type.GetType("System.Decimal")
                .ColumnName = "MainHeadValue"
                .AllowDBNull = True
            End With
            TableLeft.Columns.Add(myCol)
            Dim DSleft As New DataSet
            DSleft.Tables.Add(TableLeft)
            ' Clone copies the schema, including the auto-increment column, but no rows, so the
            ' credit side numbers its own rows from 1.
            Dim TableRight2 As DataTable = TableLeft.Clone
            TableRight2.TableName = "tmp2"
            DSleft.Tables.Add(TableRight2)
            Dim BSleft As New BindingSource
            BSleft.DataSource = TableLeft
            Dim newRow As DataRow
            ' Head rows fill only MainHead (1) and MainHeadValue (4). A head whose amount is zero
            ' is left out entirely, so the row positions depend on which amounts are present.
            If OpeningStockAmount <> 0 Then
                newRow = TableLeft.NewRow
                newRow(1) = "Opening Stock"
                newRow(4) = OpeningStockAmount
                TableLeft.Rows.Add(newRow)
            End If
            'Purchase 
            PurchaseAmount = Me.PurchaseAmount(DtFrom, DtTo)
            If PurchaseAmount <> 0.0 Then
                newRow = TableLeft.NewRow
                newRow(1) = "Purchase Accounts"
                newRow(4) = CDec(PurchaseAmount)
                TableLeft.Rows.Add(newRow)
            End If
            ' Each local shares its name with a method of this class. Inside this function the
            ' local shadows the method, so the Me. qualifier is what makes this a call.
            InputGSTAmount = Me.InputGSTAmount(DtFrom, DtTo)
            If InputGSTAmount <> 0.0 Then
                newRow = TableLeft.NewRow
                newRow(1) = "To GST"
                newRow(4) = CDec(InputGSTAmount)
                TableLeft.Rows.Add(newRow)
            End If
            Transportation = Me.Transportation(DtFrom, DtTo)
            If Transportation <> 0.0 Then
                newRow = TableLeft.NewRow
                newRow(1) = "Transportation or Carriage"
                newRow(4) = CDec(Transportation)
                TableLeft.Rows.Add(newRow)
            End If
            DirectExpence = Me.DirectExpence(DtFrom, DtTo)
            If DirectExpence <> 0.0 Then
                newRow = TableLeft.NewRow
                newRow(1) = "Direct Expense"
                newRow(4) = CDec(DirectExpence)
                TableLeft.Rows.Add(newRow)
            End If
            ' Lists one detail row per debit account name for ledger entries at primary level 33.
            ' Each date passes through CDate of its long date text, which drops any time part
            ' before it is formatted into the query.
            AmountBindingSource.DataSource = oSQL.openQuery("SELECT DrAccNm as nm,SUM(amount) AS amount FROM AccountsLedger " &
                                                            "WHERE PrimaryLavelID=33 AND ( journal_dt BETWEEN " & HisabSys.oLIB.Dates.ToSaveSql(CDate(DtFrom.ToLongDateString)) & _
                                                            " AND " & HisabSys.oLIB.Dates.ToSaveSql(CDate(DtTo.ToLongDateString)) & ") GROUP BY DrAccNm", HisabSys.eConnString.BussinessOrData, -100)
            Tmptmp = AmountBindingSource.DataSource
            If Tmptmp.Rows.Count > 0 Then
                For i As Integer = 0 To Tmptmp.Rows.Count - 1
                    Dim nm = ""
                    Dim Amount As Decimal = 0
                    nm = Tmptmp.Rows(i)("nm").ToString
                    ' IIf evaluates both branches but returns one, so a NULL sum becomes zero.
                    ' Zero sums are then skipped. Detail rows fill only SubHead (2) and
                    ' SubHeadValue (3).
                    Amount = IIf(IsDBNull(Tmptmp.Rows(i)("amount")), 0, Tmptmp.Rows(i)("amount"))
                    If Amount <> 0.0 Then
                        newRow = TableLeft.NewRow
                        newRow(2) = nm
                        newRow(3) = CDec(Amount)
                        TableLeft.Rows.Add(newRow)
                    End If
                Next
            End If
            ' Credit heads go into TableRight2 with the same head-row layout as the debit side.
            SalesAmount = Me.SalesAmount(DtFrom, DtTo)
            If SalesAmount <> 0.0 Then
                newRow = TableRight2.NewRow
                newRow(1) = "Sales"
                newRow(4) = CDec(SalesAmount)
                TableRight2.Rows.Add(newRow)
            End If
            OutputGSTAmount = Me.OutputGSTAmount(DtFrom, DtTo)
            If OutputGSTAmount <> 0.0 Then
                newRow = TableRight2.NewRow
                newRow(1) = "By GST"
                newRow(4) = CDec(OutputGSTAmount)
                TableRight2.Rows.Add(newRow)
            End If
            DirectIncome = Me.DirectIncome(DtFrom, DtTo)
            If DirectIncome <> 0.0 Then
                newRow = TableRight2.NewRow
                newRow(1) = "Direct Income"
                newRow(4) = CDec(DirectIncome)
                TableRight2.Rows.Add(newRow)
            End If
            ' Groups level 31 entries the same way, but multiplies each amount by -1, so every
            ' account's total appears with its sign reversed.
            PurchBindingSource.DataSource = oSQL.openQuery("SELECT DrAccNm as nm,SUM(-1 * amount) AS amount FROM AccountsLedger " &
                                                           "WHERE PrimaryLavelID=31 AND ( journal_dt BETWEEN " & HisabSys.oLIB.Dates.ToSaveSql(CDate(DtFrom.ToLongDateString)) & _
                                                           " AND " & HisabSys.oLIB.Dates.ToSaveSql(CDate(DtTo.ToLongDateString)) & ") GROUP BY DrAccNm", HisabSys.eConnString.BussinessOrData, -100)
            TableRight = PurchBindingSource.DataSource
            If TableRight.Rows.Count > 0 Then
                For i As Integer = 0 To TableRight.Rows.Count - 1
                    Dim nm = ""
                    Dim Amount As Decimal = 0
                    nm = TableRight.Rows(i)("nm").ToString
                    Amount = IIf(IsDBNull(TableRight.Rows(i)("amount")), 0, TableRight.Rows(i)("amount"))
                    If Amount <> 0.0 Then
                        newRow = TableRight2.NewRow
                        newRow(2) = nm
                        newRow(3) = CDec(Amount)
                        TableRight2.Rows.Add(newRow)
                    End If
                Next
            End If
            If ClosingStockAmount <> 0 Then
                newRow = TableRight2.NewRow
                newRow(1) = "Closing Stock"
                newRow(4) = ClosingStockAmount
                TableRight2.Rows.Add(newRow)
            End If
            ' Only head amounts enter the totals; the level 33 and 31 detail rows are for display
            ' only. If the stock lookup failed, both stock amounts count as zero here.
            TotalCredit = SalesAmount + OutputGSTAmount + DirectIncome + ClosingStockAmount
            TotalDebit = OpeningStockAmount + OpeningStock + PurchaseAmount + InputGSTAmount + Transportation + DirectExpence
            NetProfit = TotalCredit - TotalDebit
            ' Example: sales 1000 and closing stock 200 give a credit of 1200, and opening stock
            ' 300 and purchases 600 give a debit of 900. NetProfit is then 300, and a Gross Profit
            ' row of 300 on the left brings that side to 1200.
            If NetProfit >= 0 Then
                GrandTotal = TotalCredit
                newRow = TableLeft.NewRow
                newRow(1) = "Gross Profit c/o"
                newRow(4) = NetProfit
                TableLeft.Rows.Add(newRow)
            Else
                ' Example: a credit of 500 against a debit of 800 gives -300, so a Gross Loss row
                ' of 300 on the right brings that side up to 800.
                GrandTotal = TotalDebit
                newRow = TableRight2.NewRow
                newRow(1) = "Gross Loss c/o"
                newRow(4) = -1 * NetProfit
                TableRight2.Rows.Add(newRow)
            End If
            ' The combined table repeats the five left-side columns and adds a copy with a 2
            ' suffix for the right side, so each output row shows one debit entry beside one
            ' credit entry.
            myCol = New DataColumn
            With myCol
                .DataType = System.Type.GetType("System.Int32")
                .ColumnName = "sl"
                .AutoIncrement = True
                .AutoIncrementSeed = 1
                .AutoIncrementStep = 1
            End With
            tmpDt.Columns.Add(myCol)
            myCol = New DataColumn
            With myCol
                .DataType = System.Type.GetType("System.String")
                .ColumnName = "MainHead"
                .AllowDBNull = True
            End With
            tmpDt.Columns.Add(myCol)
            myCol = New DataColumn
            With myCol
                .DataType = System.Type.GetType("System.String")
                .ColumnName = "SubHead"
                .AllowDBNull = True
            End With
            tmpDt.Columns.Add(myCol)
            myCol = New DataColumn
            With myCol
                .DataType = System.Type.GetType("System.Decimal")
                .ColumnName = "SubHeadValue"
                .AllowDBNull = True
            End With
            tmpDt.Columns.Add(myCol)
            myCol = New DataColumn
            With myCol
                .DataType = System.Type.GetType("System.Decimal")
                .ColumnName = "MainHeadValue"
                .AllowDBNull = True
            End With
            tmpDt.Columns.Add(myCol)
            myCol = New DataColumn
            With myCol
                .DataType = System.Type.GetType("System.String")
                .ColumnName = "MainHead2"
                .AllowDBNull = True
            End With
            tmpDt.Columns.Add(myCol)
            myCol = New DataColumn
            With myCol
                .DataType = System.Type.GetType("System.String")
                .ColumnName = "SubHead2"
                .AllowDBNull = True
            End With
            tmpDt.Columns.Add(myCol)
            myCol = New DataColumn
            With myCol
                .DataType = System.Type.GetType("System.Decimal")
                .ColumnName = "SubHeadValue2"
                .AllowDBNull = True
            End With
            tmpDt.Columns.Add(myCol)
            myCol = New DataColumn
            With myCol
                .DataType = System.Type.GetType("System.Decimal")
                .ColumnName = "MainHeadValue2"
                .AllowDBNull = True
            End With
            tmpDt.Columns.Add(myCol)
            ' One combined row is created per row of the longer side, which keeps both fill loops
            ' below in range. For example, 5 left rows and 3 right rows give 5 combined rows, and
            ' the right-side columns of rows 4 and 5 stay DBNull.
            If TableLeft.Rows.Count > TableRight2.Rows.Count Then
                For i As Integer = 0 To TableLeft.Rows.Count - 1
                    Dim combinedRow As DataRow = tmpDt.NewRow
                    combinedRow("sl") = TableLeft.Rows(i)(0)
                    tmpDt.Rows.Add(combinedRow)
                Next
            Else
                For i As Integer = 0 To TableRight2.Rows.Count - 1
                    Dim combinedRow As DataRow = tmpDt.NewRow
                    combinedRow("sl") = TableRight2.Rows(i)(0)
                    tmpDt.Rows.Add(combinedRow)
                Next
            End If
            ' Row i of each side lands in row i of the result, so debit and credit entries are
            ' paired only by position.
            If TableLeft.Rows.Count > 0 Then
                For i As Integer = 0 To TableLeft.Rows.Count - 1
                    tmpDt.Rows(i)("MainHead") = TableLeft.Rows(i)(1)
                    tmpDt.Rows(i)("SubHead") = TableLeft.Rows(i)(2)
                    tmpDt.Rows(i)("SubHeadValue") = TableLeft.Rows(i)(3)
                    tmpDt.Rows(i)("MainHeadValue") = TableLeft.Rows(i)(4)
                Next
            End If
            ' The shorter side fills only its leading rows; the rest of its columns keep their
            ' null defaults.
            If TableRight2.Rows.Count > 0 Then
                For i As Integer = 0 To TableRight2.Rows.Count - 1
                    tmpDt.Rows(i)("MainHead2") = TableRight2.Rows(i)(1)
                    tmpDt.Rows(i)("SubHead2") = TableRight2.Rows(i)(2)
                    tmpDt.Rows(i)("SubHeadValue2") = TableRight2.Rows(i)(3)
                    tmpDt.Rows(i)("MainHeadValue2") = TableRight2.Rows(i)(4)
                Next
            End If
        Catch ex As Exception
            ' Any failure outside the stock lookup stops the building at that point. The table is
            ' returned with whatever columns and rows it already had.
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
        ' Assigning to the function name sets the return value. This line runs both after success
        ' and after a caught error.
        MakeGrossProfitReport = tmpDt
    End Function

End Class
End Namespace
