' Builds a two-sided balance sheet for a chosen date range, shows it in a DevExpress grid and
' passes the same data to a report. On load, the date pickers take the company's opening and
' closing dates. The search button then calls one private function per ledger group; each runs one
' scalar SUM query through oSQL.Run.GetValue and turns an empty result into 0. Asset-side totals
' become rows of one table, and liability-side totals, whose queries negate the amount, become
' rows of a second table with the same schema. The two tables are then laid side by side, row by
' row, into one nine-column table that feeds both the grid and the report.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraPrinting
Imports System
Imports System.Windows.Forms
Imports System.Diagnostics
Imports System.Data
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.oLIB
Imports HisabGstES


Namespace HisabGST
''' <summary>
''' The form keeps only a few pieces of state across clicks: the accounts helper and the stopwatch.
''' Every balance-sheet figure is rebuilt from the database on each search.
''' </summary>
Public Class frmBalanceSheet
    ''' <summary>
    ''' Supplies ProfitAndLossAc, whose result for the picked range becomes the "Profit &amp; Loss
    ''' Current" row on the liabilities side.
    ''' </summary>
    Dim oACC1 As oAccounts = New oAccounts
    Dim obs As BindingSource = New BindingSource()

    Dim obsDirectIncome As BindingSource = New BindingSource()
    Dim obsDirectExpense As BindingSource = New BindingSource()
    Dim obsInDirectIncome As BindingSource = New BindingSource()
    Dim obsInDirectExpense As BindingSource = New BindingSource()

    Dim GrossProfit As Decimal = 0, NetProfit As Decimal = 0
    ''' <summary>
    ''' Shared by btnSearch_Click, which starts and stops it, and ShowStopWatch, which reads it.
    ''' Start resumes without a reset, so Elapsed adds up over every search made while the form is
    ''' open.
    ''' </summary>
    Dim stopWatch As New Stopwatch()


    ''' <summary>
    ''' Opens the DevExpress ribbon preview of whatever GridControl1 currently shows. That is the
    ''' combined table only after a search has run.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        GridControl1.ShowRibbonPrintPreview()
    End Sub
    ''' <summary>
    ''' Shows a plain print preview for any grid passed in. Errors go to the shared error dialog
    ''' instead of reaching the caller.
    ''' </summary>
    Public Sub ShowGridPreview(ByVal grid As GridControl)
        Try
            ' IsPrintingAvailable is false when the DevExpress printing assembly cannot be loaded.
            ' The method then warns and returns before ShowPrintPreview would fail.
            If Not grid.IsPrintingAvailable Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If
            grid.ShowPrintPreview()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
            Return
        End Try
    End Sub


    ''' <summary>
    ''' Same guard and error handling as ShowGridPreview, but this sends the grid straight to the
    ''' printer with no preview.
    ''' </summary>
    Public Sub PrintGrid(ByVal grid As GridControl)
        Try
            If Not grid.IsPrintingAvailable Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If
            grid.Print()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
            Return
        End Try
    End Sub
    ''' <summary>
    ''' Sets the default report period before the user can click search.
    ''' </summary>
    Private Sub frmBalanceSheet_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The range runs from the company's opening date to its closing date. If reading the
            ' options throws, the pickers keep their designer values and only the error dialog
            ' appears.
            Me.dtFrom.Value = BusinessData.Options.Company.OpeningDt
            Me.dtTo.Value = BusinessData.Options.Company.ClosingDt

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the balance sheet in four phases. First it defines the asset table and a cloned
    ''' liability table. Then it fills each with main-head and sub-head rows for nonzero totals.
    ''' Next it zips both into dtCombined. Finally it binds that table to the grid and hands it to
    ''' the report. Every total is queried with the same dtFrom and dtTo values, except
    ''' ClosingStock, which uses only dtTo.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Try

            ' Resumes timing for this search. Stop runs only at the end of the Try, so a search
            ' that throws leaves the stopwatch running.
            stopWatch.Start()

            ' Each accumulator starts at 0. A group with no ledger rows therefore adds nothing to
            ' a parent total and produces no row.
            Dim totalFixedAsset As Decimal = 0, totalInvestments As Decimal = 0, totalBranchDevision As Decimal = 0, totalMiscExpense As Decimal = 0, totalSuspenseAccount As Decimal = 0, totalCurrentAssets As Decimal = 0, totalClosingStock As Decimal = 0, totalDeposits As Decimal = 0, totalAdvancess As Decimal = 0, totalSundryDebtors As Decimal = 0
            Dim totalCustomers As Decimal = 0, totalStudents As Decimal = 0, totalPatients As Decimal = 0, totalCash As Decimal = 0, totalBank As Decimal = 0, totalOpenBal As Decimal = 0, totalRoundOffBal As Decimal = 0, totalCapitalAccount As Decimal = 0, totalReserveSurplus As Decimal = 0, totalLoans As Decimal = 0, totalBankODAccounts As Decimal = 0, totalSecuredLoans As Decimal = 0, totalUnSecuredLoans As Decimal = 0, totalLoansLiability As Decimal = 0, totalDutiesTaxes As Decimal = 0, totalProvisions As Decimal = 0, totalSundryCreditors As Decimal = 0
            Dim totalSupplier As Decimal = 0, totalEmployee As Decimal = 0, totalCurrentLiabilities As Decimal = 0, totalCurrentLiabilitiesGroup As Decimal = 0
            ' dtFixedAsset collects every asset-side row, not just fixed assets. It is named tmp1
            ' so it can sit in the DataSet next to its clone.
            Dim dtFixedAsset As DataTable = New DataTable("tmp1"), dtDutiesTaxes As DataTable = New DataTable, dtTotalGroup As DataTable = New DataTable, dtTotalSubGroup As DataTable = New DataTable
            Dim col As DataColumn = New DataColumn
            Dim ds As DataSet
            Dim dtCombined As DataTable
            ' sl numbers the rows 1, 2, 3 in insertion order. The combining step later copies
            ' these numbers into dtCombined.
            With col
                .DataType = System.Type.GetType("System.Int32")
                .ColumnName = "sl"
                .AutoIncrement = True
                .AutoIncrementSeed = 1
                .AutoIncrementStep = 1
            End With
            dtFixedAsset.Columns.Add(col)


            ' Column order matters: sl, MainHead, SubHead, SubHeadValue, MainHeadValue. The
            ' combining loops read positions 1 to 4 by index, so reordering or inserting a column
            ' here would shift values into the wrong combined columns.
            col = New DataColumn
            With col

                .DataType = System.Type.GetType("System.String")
                .ColumnName = "MainHead"
                .AllowDBNull = True
            End With
            dtFixedAsset.Columns.Add(col)

            col = New DataColumn
            With col

                .DataType = System.Type.GetType("System.String")
                .ColumnName = "SubHead"
                .AllowDBNull = True
            End With
            dtFixedAsset.Columns.Add(col)

            col = New DataColumn
            With col

                .DataType = System.Type.GetType("System.Decimal")
                .ColumnName = "SubHeadValue"
                .AllowDBNull = True
            End With
            dtFixedAsset.Columns.Add(col)


            col = New DataColumn
            With col

                .DataType = System.Type.GetType("System.Decimal")
                .ColumnName = "MainHeadValue"
                .AllowDBNull = True
            End With
            dtFixedAsset.Columns.Add(col)

            ' Putting both working tables in one DataSet requires unique table names, which is why
            ' the clone is renamed below.
            ds = New DataSet
            ds.Tables.Add(dtFixedAsset)

            ' Clone copies the five-column schema, including the auto-increment sl column, but no
            ' rows. It must run after all columns are added so the liability table matches the
            ' positions the combining loops expect.
            dtTotalGroup = dtFixedAsset.Clone

            ' Clone keeps the name tmp1, and adding a second table with that name to the DataSet
            ' would throw. The rename must come before Tables.Add.
            dtTotalGroup.TableName = "tmp2"
            ds.Tables.Add(dtTotalGroup)

            Dim s As New BindingSource()
            s.DataSource = dtFixedAsset

            ' Each asset main head is added only when its total is nonzero. A negative total is
            ' still added, with its sign unchanged.
            totalFixedAsset = FixedAssets(dtFrom.Value, dtTo.Value)
            If totalFixedAsset <> 0 Then
                Dim row As DataRow = dtFixedAsset.NewRow
                row.Item("MainHead") = "Fixed Assets"
                row.Item("MainHeadValue") = totalFixedAsset
                dtFixedAsset.Rows.Add(row)
            End If

            totalInvestments = InvestmentsAmount(Me.dtFrom.Value, Me.dtTo.Value)
            If totalInvestments <> 0 Then
                Dim row As DataRow = dtFixedAsset.NewRow
                row.Item("MainHead") = "Investments"
                row.Item("MainHeadValue") = totalInvestments
                dtFixedAsset.Rows.Add(row)
            End If

            totalBranchDevision = BranchDevision(Me.dtFrom.Value, Me.dtTo.Value)
            If totalBranchDevision <> 0 Then
                Dim row As DataRow = dtFixedAsset.NewRow
                row.Item("MainHead") = "Branch / Divisions"
                row.Item("MainHeadValue") = totalBranchDevision
                dtFixedAsset.Rows.Add(row)
            End If

            totalMiscExpense = MiscExpense(Me.dtFrom.Value, Me.dtTo.Value)
            If totalMiscExpense <> 0 Then
                Dim row As DataRow = dtFixedAsset.NewRow
                row.Item("MainHead") = "Misc. Expenses (Assets)"
                row.Item("MainHeadValue") = totalMiscExpense
                dtFixedAsset.Rows.Add(row)
            End If

            totalSuspenseAccount = SuspenseAccount(Me.dtFrom.Value, Me.dtTo.Value)
            If totalSuspenseAccount <> 0 Then
                Dim row As DataRow = dtFixedAsset.NewRow
                row.Item("MainHead") = "Suspense Account"
                row.Item("MainHeadValue") = totalSuspenseAccount
                dtFixedAsset.Rows.Add(row)
            End If

            ' Current assets are fetched early but get no row yet. Their main row must show the
            ' group total, which needs all component totals first.
            totalCurrentAssets = CurrentAssets(Me.dtFrom.Value, Me.dtTo.Value)


            totalClosingStock = ClosingStock(Me.dtFrom.Value, Me.dtTo.Value)
            totalDeposits = Deposits(Me.dtFrom.Value, Me.dtTo.Value)
            totalAdvancess = Advancess(Me.dtFrom.Value, Me.dtTo.Value)
            totalSundryDebtors = SundryDebtors(Me.dtFrom.Value, Me.dtTo.Value)

            totalCustomers = Customers(Me.dtFrom.Value, Me.dtTo.Value)
            totalStudents = Students(Me.dtFrom.Value, Me.dtTo.Value)
            totalPatients = Patients(Me.dtFrom.Value, Me.dtTo.Value)
            totalCash = Cash(Me.dtFrom.Value, Me.dtTo.Value)
            totalBank = Bank(Me.dtFrom.Value, Me.dtTo.Value)

            ' The group total adds the level-12 balance to nine component totals. For example,
            ' 1000 direct plus stock 500, cash 200 and bank 300, with other parts 0, gives a
            ' "Current Assets" main row of 2000.
            totalCurrentAssets = totalCurrentAssets + totalClosingStock + totalDeposits + totalAdvancess + totalSundryDebtors + totalCustomers + totalStudents + totalPatients + totalCash + totalBank
            ' The main row is added before its sub rows, so in sl order the group heading comes
            ' first and its parts follow beneath it.
            If totalCurrentAssets <> 0 Then
                Dim row As DataRow = dtFixedAsset.NewRow
                row.Item("MainHead") = "Current Assets"
                row.Item("MainHeadValue") = totalCurrentAssets
                dtFixedAsset.Rows.Add(row)
            End If

            'Sub field
            totalClosingStock = ClosingStock(Me.dtFrom.Value, Me.dtTo.Value)
            ' Sub rows fill only SubHead and SubHeadValue, leaving the main columns null. This
            ' keeps parts apart from headings in the grid and report. Each part appears only when
            ' nonzero.
            If totalClosingStock <> 0 Then
                Dim row As DataRow = dtFixedAsset.NewRow
                row.Item("SubHead") = "Stock in Hand"
                row.Item("SubHeadValue") = totalClosingStock
                dtFixedAsset.Rows.Add(row)
            End If

            If totalDeposits <> 0 Then
                Dim row As DataRow = dtFixedAsset.NewRow
                row.Item("SubHead") = "Deposits (Assets)"
                row.Item("SubHeadValue") = totalDeposits
                dtFixedAsset.Rows.Add(row)
            End If

            If totalAdvancess <> 0 Then
                Dim row As DataRow = dtFixedAsset.NewRow
                row.Item("SubHead") = "Loan Advances (Assets)"
                row.Item("SubHeadValue") = totalAdvancess
                dtFixedAsset.Rows.Add(row)
            End If


            If totalSundryDebtors <> 0 Then
                Dim row As DataRow = dtFixedAsset.NewRow
                row.Item("SubHead") = "Sundry Debtors"
                row.Item("SubHeadValue") = totalSundryDebtors
                dtFixedAsset.Rows.Add(row)
            End If


            If totalCustomers <> 0 Then
                Dim row As DataRow = dtFixedAsset.NewRow
                row.Item("SubHead") = "Customer"
                row.Item("SubHeadValue") = totalCustomers
                dtFixedAsset.Rows.Add(row)
            End If

            If totalStudents <> 0 Then
                Dim row As DataRow = dtFixedAsset.NewRow
                row.Item("SubHead") = "Student"
                row.Item("SubHeadValue") = totalStudents
                dtFixedAsset.Rows.Add(row)
            End If

            If totalPatients <> 0 Then
                Dim row As DataRow = dtFixedAsset.NewRow
                row.Item("SubHead") = "Patient"
                row.Item("SubHeadValue") = totalPatients
                dtFixedAsset.Rows.Add(row)
            End If

            If totalCash <> 0 Then
                Dim row As DataRow = dtFixedAsset.NewRow
                row.Item("SubHead") = "Cash in Hand"
                row.Item("SubHeadValue") = totalCash
                dtFixedAsset.Rows.Add(row)
            End If

            If totalBank <> 0 Then
                Dim row As DataRow = dtFixedAsset.NewRow
                row.Item("SubHead") = "Bank Account"
                row.Item("SubHeadValue") = totalBank
                dtFixedAsset.Rows.Add(row)
            End If


            ' Opening-balance differences are split by sign. A positive total is listed here on
            ' the asset side; a negative one is listed later on the liabilities side with its sign
            ' flipped. Exactly zero produces no row on either side.
            totalOpenBal = OpenBal(Me.dtFrom.Value, Me.dtTo.Value)
            If totalOpenBal > 0 Then
                Dim row As DataRow = dtFixedAsset.NewRow
                row.Item("MainHead") = "Difference in Opening Balance"
                row.Item("MainHeadValue") = totalOpenBal
                dtFixedAsset.Rows.Add(row)
            End If

            totalRoundOffBal = RoundOffBal(Me.dtFrom.Value, Me.dtTo.Value)
            ' Same sign split as the opening balance: positive stays on the asset side, and
            ' negative is handled after the profit and loss rows.
            If totalRoundOffBal > 0 Then
                Dim row As DataRow = dtFixedAsset.NewRow
                row.Item("MainHead") = "Round Off"
                row.Item("MainHeadValue") = totalRoundOffBal
                dtFixedAsset.Rows.Add(row)
            End If


            ' From here rows go to dtTotalGroup, the liabilities side. The right-side queries use
            ' SUM(-1 * amount), so a ledger sum of -7000 shows here as 7000.
            totalCapitalAccount = CapitalAccount(Me.dtFrom.Value, Me.dtTo.Value)
            If totalCapitalAccount <> 0 Then
                Dim row As DataRow = dtTotalGroup.NewRow
                row.Item("MainHead") = "Capital Account"
                row.Item("MainHeadValue") = totalCapitalAccount
                dtTotalGroup.Rows.Add(row)
            End If


            totalReserveSurplus = ReserveSurplus(Me.dtFrom.Value, Me.dtTo.Value)
            If totalReserveSurplus <> 0 Then
                Dim row As DataRow = dtTotalGroup.NewRow
                row.Item("MainHead") = "Reserve & Surplus"
                row.Item("MainHeadValue") = totalReserveSurplus
                dtTotalGroup.Rows.Add(row)
            End If

            ' As with current assets, the loan total is held back until its three component groups
            ' are read, so the main "Loans" row can carry the combined figure.
            totalLoans = Loans(Me.dtFrom.Value, Me.dtTo.Value)


            totalBankODAccounts = BankODAccounts(Me.dtFrom.Value, Me.dtTo.Value)
            totalSecuredLoans = SecuredLoans(Me.dtFrom.Value, Me.dtTo.Value)
            totalUnSecuredLoans = UnSecuredLoans(Me.dtFrom.Value, Me.dtTo.Value)

            ' Example: loans 1000, bank OD 500, secured 0, unsecured 250 gives a "Loans" main row
            ' of 1750. It is followed by sub rows for the three nonzero parts.
            totalLoansLiability = totalLoans + totalBankODAccounts + totalSecuredLoans + totalUnSecuredLoans
            If totalLoansLiability <> 0 Then
                Dim row As DataRow = dtTotalGroup.NewRow
                row.Item("MainHead") = "Loans"
                row.Item("MainHeadValue") = totalLoansLiability
                dtTotalGroup.Rows.Add(row)
            End If

            ' This sub row and the main row share the label "Loans". The sub row carries only the
            ' level-8 part, while the main row carries the group sum.
            If totalLoans <> 0 Then
                Dim row As DataRow = dtTotalGroup.NewRow
                row.Item("SubHead") = "Loans"
                row.Item("SubHeadValue") = totalLoans
                dtTotalGroup.Rows.Add(row)
            End If

            If totalBankODAccounts <> 0 Then
                Dim row As DataRow = dtTotalGroup.NewRow
                row.Item("SubHead") = "Bank OD Accounts"
                row.Item("SubHeadValue") = totalBankODAccounts
                dtTotalGroup.Rows.Add(row)
            End If

            If totalSecuredLoans <> 0 Then
                Dim row As DataRow = dtTotalGroup.NewRow
                row.Item("SubHead") = "Secured Loans"
                row.Item("SubHeadValue") = totalSecuredLoans
                dtTotalGroup.Rows.Add(row)
            End If

            If totalUnSecuredLoans <> 0 Then
                Dim row As DataRow = dtTotalGroup.NewRow
                row.Item("SubHead") = "Unsecured Loans"
                row.Item("SubHeadValue") = totalUnSecuredLoans
                dtTotalGroup.Rows.Add(row)
            End If


            totalCurrentLiabilities = CurrentLiabilities(Me.dtFrom.Value, Me.dtTo.Value)
            totalDutiesTaxes = DutiesTaxes(Me.dtFrom.Value, Me.dtTo.Value)
            totalProvisions = Provisions(Me.dtFrom.Value, Me.dtTo.Value)
            totalSundryCreditors = SundryCreditors(Me.dtFrom.Value, Me.dtTo.Value)
            totalSupplier = Supplier(Me.dtFrom.Value, Me.dtTo.Value)
            totalEmployee = Employee(Me.dtFrom.Value, Me.dtTo.Value)

            ' Six liability totals roll up into one "Current Liabilities" main row. The level-9
            ' part is then repeated as a sub row with the same label.
            totalCurrentLiabilitiesGroup = totalCurrentLiabilities + totalDutiesTaxes + totalProvisions + totalSundryCreditors + totalSupplier + totalEmployee

            If totalCurrentLiabilitiesGroup <> 0 Then
                Dim row As DataRow = dtTotalGroup.NewRow
                row.Item("MainHead") = "Current Liabilities"
                row.Item("MainHeadValue") = totalCurrentLiabilitiesGroup
                dtTotalGroup.Rows.Add(row)
            End If


            If totalCurrentLiabilities <> 0 Then
                Dim row As DataRow = dtTotalGroup.NewRow
                row.Item("SubHead") = "Current Liabilities"
                row.Item("SubHeadValue") = totalCurrentLiabilities
                dtTotalGroup.Rows.Add(row)
            End If

            If totalDutiesTaxes <> 0 Then
                Dim row As DataRow = dtTotalGroup.NewRow
                row.Item("SubHead") = "Duties and Taxes"
                row.Item("SubHeadValue") = totalDutiesTaxes
                dtTotalGroup.Rows.Add(row)
            End If

            If totalProvisions <> 0 Then
                Dim row As DataRow = dtTotalGroup.NewRow
                row.Item("SubHead") = "Provisions"
                row.Item("SubHeadValue") = totalProvisions
                dtTotalGroup.Rows.Add(row)
            End If

            If totalSundryCreditors <> 0 Then
                Dim row As DataRow = dtTotalGroup.NewRow
                row.Item("SubHead") = "Sundry Creditors"
                row.Item("SubHeadValue") = totalSundryCreditors
                dtTotalGroup.Rows.Add(row)
            End If

            If totalSupplier <> 0 Then
                Dim row As DataRow = dtTotalGroup.NewRow
                row.Item("SubHead") = "Supplier"
                row.Item("SubHeadValue") = totalSupplier
                dtTotalGroup.Rows.Add(row)
            End If

            If totalEmployee <> 0 Then
                Dim row As DataRow = dtTotalGroup.NewRow
                row.Item("SubHead") = "Employee"
                row.Item("SubHeadValue") = totalEmployee
                dtTotalGroup.Rows.Add(row)
            End If

            ' The opening P&L amount starts at 0 and is tested before the current amount, so any
            ' row it yields would come first.
            Dim openingAmt As Decimal = 0, currentAmt As Decimal = 0
            ' The current-period profit or loss comes from the accounts helper for the same range.
            ' It is added with the sign that ProfitAndLossAc returns, without the negation the
            ' ledger queries apply.
            currentAmt = oACC1.ProfitAndLossAc(Me.dtFrom.Value, Me.dtTo.Value)
            If openingAmt <> 0 Then
                Dim row As DataRow = dtTotalGroup.NewRow
                row.Item("MainHead") = "Profit & Loss A/c Opening"
                row.Item("MainHeadValue") = openingAmt
                dtTotalGroup.Rows.Add(row)
            End If
            If currentAmt <> 0 Then
                Dim row As DataRow = dtTotalGroup.NewRow
                row.Item("MainHead") = "Profit & Loss Current"
                row.Item("MainHeadValue") = currentAmt
                dtTotalGroup.Rows.Add(row)
            End If
            ' Negative opening differences move to the liabilities side as positive values. For
            ' example, -1200 becomes a row of 1200, so each side lists the difference as a
            ' positive amount.
            If totalOpenBal < 0 Then
                Dim row As DataRow = dtTotalGroup.NewRow
                row.Item("MainHead") = "Difference in Opening Balance"
                row.Item("MainHeadValue") = -1 * totalOpenBal
                dtTotalGroup.Rows.Add(row)
            End If

            ' Same rule for round-off: a negative total of -0.40 appears here as 0.40, after the
            ' P&L rows.
            If totalRoundOffBal < 0 Then
                Dim row As DataRow = dtTotalGroup.NewRow
                row.Item("MainHead") = "Round Off"
                row.Item("MainHeadValue") = -1 * totalRoundOffBal
                dtTotalGroup.Rows.Add(row)
            End If
            ' dtCombined puts both sides on one row. Columns without a suffix hold the liabilities
            ' side, and columns ending in 2 hold the asset side. Its first five columns repeat the
            ' working tables' layout.
            dtCombined = New DataTable("tblCombined")
            col = New DataColumn
            With col

                .DataType = System.Type.GetType("System.Int32")
                .ColumnName = "sl"
                .AutoIncrement = True
                .AutoIncrementSeed = 1
                .AutoIncrementStep = 1
            End With
            dtCombined.Columns.Add(col)


            col = New DataColumn
            With col

                .DataType = System.Type.GetType("System.String")
                .ColumnName = "MainHead"
                .AllowDBNull = True
            End With
            dtCombined.Columns.Add(col)

            col = New DataColumn
            With col

                .DataType = System.Type.GetType("System.String")
                .ColumnName = "SubHead"
                .AllowDBNull = True
            End With
            dtCombined.Columns.Add(col)

            col = New DataColumn
            With col

                .DataType = System.Type.GetType("System.Decimal")
                .ColumnName = "SubHeadValue"
                .AllowDBNull = True
            End With
            dtCombined.Columns.Add(col)


            col = New DataColumn
            With col

                .DataType = System.Type.GetType("System.Decimal")
                .ColumnName = "MainHeadValue"
                .AllowDBNull = True
            End With
            dtCombined.Columns.Add(col)


            col = New DataColumn
            With col

                .DataType = System.Type.GetType("System.String")
                .ColumnName = "MainHead2"
                .AllowDBNull = True
            End With
            dtCombined.Columns.Add(col)

            col = New DataColumn
            With col

                .DataType = System.Type.GetType("System.String")
                .ColumnName = "SubHead2"
                .AllowDBNull = True
            End With
            dtCombined.Columns.Add(col)

            col = New DataColumn
            With col

                .DataType = System.Type.GetType("System.Decimal")
                .ColumnName = "SubHeadValue2"
                .AllowDBNull = True
            End With
            dtCombined.Columns.Add(col)


            col = New DataColumn
            With col

                .DataType = System.Type.GetType("System.Decimal")
                .ColumnName = "MainHeadValue2"
                .AllowDBNull = True
            End With
            dtCombined.Columns.Add(col)


            Dim row1 As DataRow
            ' The combined table gets as many rows as the longer side. With 7 asset rows and 4
            ' liability rows it gets 7, and rows 4 to 6 keep null liability columns. When the
            ' counts are equal, the liabilities table supplies the rows.
            If dtFixedAsset.Rows.Count > dtTotalGroup.Rows.Count Then
                For i As Integer = 0 To dtFixedAsset.Rows.Count - 1
                    row1 = dtCombined.NewRow
                    ' The explicit value overrides dtCombined's own auto-increment, so combined
                    ' rows carry the sl numbers of the longer source table.
                    row1.Item("sl") = dtFixedAsset.Rows(i).Item(0)
                    dtCombined.Rows.Add(row1)
                Next
            Else
                For i As Integer = 0 To dtTotalGroup.Rows.Count - 1
                    row1 = dtCombined.NewRow
                    row1.Item("sl") = dtTotalGroup.Rows(i).Item(0)
                    dtCombined.Rows.Add(row1)
                Next
            End If


            If dtTotalGroup.Rows.Count > 0 Then
                For i As Integer = 0 To dtTotalGroup.Rows.Count - 1
                    ' Positions 1 to 4 are MainHead, SubHead, SubHeadValue and MainHeadValue in
                    ' the cloned schema. Row i of the liabilities table lands on row i of the
                    ' combined table.
                    dtCombined.Rows(i).Item("MainHead") = dtTotalGroup.Rows(i).Item(1)
                    dtCombined.Rows(i).Item("SubHead") = dtTotalGroup.Rows(i).Item(2)
                    dtCombined.Rows(i).Item("SubHeadValue") = dtTotalGroup.Rows(i).Item(3)
                    dtCombined.Rows(i).Item("MainHeadValue") = dtTotalGroup.Rows(i).Item(4)
                Next i
            End If

            If dtFixedAsset.Rows.Count > 0 Then
                For i As Integer = 0 To dtFixedAsset.Rows.Count - 1
                    ' Asset rows fill the columns ending in 2 at the same index. The two sides are
                    ' paired only by row position, not by any shared key.
                    dtCombined.Rows(i).Item("MainHead2") = dtFixedAsset.Rows(i).Item(1)
                    dtCombined.Rows(i).Item("SubHead2") = dtFixedAsset.Rows(i).Item(2)
                    dtCombined.Rows(i).Item("SubHeadValue2") = dtFixedAsset.Rows(i).Item(3)
                    dtCombined.Rows(i).Item("MainHeadValue2") = dtFixedAsset.Rows(i).Item(4)
                Next i
            End If


            ' The grid and the report both receive the same dtCombined instance, along with the
            ' date range the totals were queried for.
            Me.GridControl1.DataSource = dtCombined
            Dim objrpt As oReports.WIN = New oReports.WIN
            Call objrpt.Balance_Sheet(dtCombined, dtFrom.Value, dtTo.Value)
            ' Reached only when every step above succeeded. Elapsed then includes this search and
            ' any earlier unreset time, which ShowStopWatch can display.
            stopWatch.Stop()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


    'Balance Sheet

    'left
    Private Function FixedAssets(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        ' Sums the amount of every AccountsLedger row with PrimaryLavelID 10 dated within the
        ' range, inclusive at both ends because of BETWEEN. Both dates go through
        ' ToLongDateString, which drops the time part, and then through ToSaveSql. For example,
        ' rows of 4000 and 1500 give 5500.
        Try
            Dim fixedAsset As Decimal, fnTotal As Object
            fixedAsset = 0
            fnTotal = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 10" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            ' A result of Nothing leaves 0. A value whose text is empty also gives 0;
            ' DBNull.ToString is empty, which covers a SUM over no rows if GetValue returns
            ' DBNull. Otherwise CDec converts the value.
            If fnTotal IsNot Nothing Then
                If fnTotal.ToString.Length > 0 Then
                    fixedAsset = CDec(fnTotal)
                Else
                    fixedAsset = 0
                End If
            End If
            Return fixedAsset
        Catch ex As Exception
            ' After showing the error, control falls out of the function without a Return, so VB
            ' returns Decimal's default of 0. The caller then treats the group as empty.
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Sums SignedTaxableAmt over ItemLedgerForFinalReports rows dated strictly before fromDt,
    ''' skipping rows that belong to one fixed journalGUID. The null handling and the 0 result on
    ''' error match the ledger functions.
    ''' </summary>
    Private Function PreviousStock(ByVal fromDt As Date) As Decimal
        Try
            Dim openingStock As Decimal, nTotal As Object
            openingStock = 0
            nTotal = oSQL.Run.GetValue("SELECT SUM(SignedTaxableAmt) FROM ItemLedgerForFinalReports WHERE journalGUID <> 'bfa6b923-4e67-4b0c-9e3d-da592ddfca7d' AND ItemLedgerForFinalReports.journal_dt < " & fromDt.ToLongDateString.ToSaveSql)
            If nTotal IsNot Nothing Then
                If nTotal.ToString.Length > 0 Then
                    openingStock = CDec(nTotal)
                Else
                    openingStock = 0
                End If
            End If
            Return openingStock
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Level 11 total for the range, which becomes the "Investments" main row when nonzero. It uses
    ''' the same sum, null and error rules as FixedAssets.
    ''' </summary>
    Private Function InvestmentsAmount(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim investmentAmt As Decimal, InTotal As Object
            investmentAmt = 0
            InTotal = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 11" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If InTotal IsNot Nothing Then
                If InTotal.ToString.Length > 0 Then
                    investmentAmt = CDec(InTotal)
                Else
                    investmentAmt = 0
                End If
            End If
            Return investmentAmt
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Level 13 total, which feeds the "Branch / Divisions" main row. It uses the same pattern, so
    ''' a failed query yields 0 and no row.
    ''' </summary>
    Private Function BranchDevision(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim branchDiv As Decimal, brdTotal As Object
            branchDiv = 0
            brdTotal = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 13" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If brdTotal IsNot Nothing Then
                If brdTotal.ToString.Length > 0 Then
                    branchDiv = CDec(brdTotal)
                Else
                    branchDiv = 0
                End If
            End If
            Return branchDiv
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Level 12 total. It is the direct part of the "Current Assets" group and has no sub row of
    ''' its own.
    ''' </summary>
    Private Function CurrentAssets(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim currentAsset As Decimal, crtTotal As Object
            currentAsset = 0
            crtTotal = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 12" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If crtTotal IsNot Nothing Then
                If crtTotal.ToString.Length > 0 Then
                    currentAsset = CDec(crtTotal)
                Else
                    currentAsset = 0
                End If
            End If
            Return currentAsset
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    Private Function ClosingStock(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim closeStock As Decimal, clsTotal As Object
            closeStock = 0
            ' Computes stock on hand up to toDate, and fromDt plays no part. Per item,
            ' SignedSaleQty is summed over ItemLedger rows dated on or before toDate. Items with
            ' positive stock are joined to PurchaseRates and valued at AvgPurchaseRt. For example,
            ' item A with stock 10 at 50 gives 500, while item B with stock -3 is excluded, so the
            ' total is 500.
            clsTotal = oSQL.Run.GetValue("select sum(AvgPurchaseRt*STOCK) from PurchaseRates join (select ItemGUID,SUM(SignedSaleQty) AS STOCK from ItemLedger WHERE journal_dt<=" & toDate.ToLongDateString.ToSaveSql & " GROUP BY ItemGUID)  ClosingLedger ON PurchaseRates.itemGUID=ClosingLedger.ItemGUID and STOCK>0")
            If clsTotal IsNot Nothing Then
                If clsTotal.ToString.Length > 0 Then
                    closeStock = CDec(clsTotal)
                Else
                    closeStock = 0
                End If
            End If
            Return closeStock
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Level 24 total. It is added into current assets and listed as the "Deposits (Assets)" sub
    ''' row.
    ''' </summary>
    Private Function Deposits(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim depositAmt As Decimal, depsTotal As Object
            depositAmt = 0
            depsTotal = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 24" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If depsTotal IsNot Nothing Then
                If depsTotal.ToString.Length > 0 Then
                    depositAmt = CDec(depsTotal)
                Else
                    depositAmt = 0
                End If
            End If
            Return depositAmt
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Level 25 total. It is added into current assets and listed as the "Loan Advances (Assets)"
    ''' sub row.
    ''' </summary>
    Private Function Advancess(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim advance As Decimal, advTotal As Object
            advance = 0
            advTotal = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 25" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If advTotal IsNot Nothing Then
                If advTotal.ToString.Length > 0 Then
                    advance = CDec(advTotal)
                Else
                    advance = 0
                End If
            End If
            Return advance
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Level 15 total, which feeds the "Suspense Account" asset main row when nonzero.
    ''' </summary>
    Private Function SuspenseAccount(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim suspAcc As Decimal, suspTotal As Object
            suspAcc = 0
            suspTotal = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 15" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If suspTotal IsNot Nothing Then
                If suspTotal.ToString.Length > 0 Then
                    suspAcc = CDec(suspTotal)
                Else
                    suspAcc = 0
                End If
            End If
            Return suspAcc
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Level 14 total, which feeds the "Misc. Expenses (Assets)" main row when nonzero.
    ''' </summary>
    Private Function MiscExpense(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim misc As Decimal, miscTotal As Object
            misc = 0
            miscTotal = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 14" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If miscTotal IsNot Nothing Then
                If miscTotal.ToString.Length > 0 Then
                    misc = CDec(miscTotal)
                Else
                    misc = 0
                End If
            End If
            Return misc
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Level 26 total. It is a current-asset component shown as "Sundry Debtors".
    ''' </summary>
    Private Function SundryDebtors(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim debtors As Decimal, debtTotal As Object
            debtors = 0
            debtTotal = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 26" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If debtTotal IsNot Nothing Then
                If debtTotal.ToString.Length > 0 Then
                    debtors = CDec(debtTotal)
                Else
                    debtors = 0
                End If
            End If
            Return debtors
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Level 35 total. It is a current-asset component shown as "Customer".
    ''' </summary>
    Private Function Customers(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim customer As Decimal, cusTotal As Object
            customer = 0
            cusTotal = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 35" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If cusTotal IsNot Nothing Then
                If cusTotal.ToString.Length > 0 Then
                    customer = CDec(cusTotal)
                Else
                    customer = 0
                End If
            End If
            Return customer
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Level 38 total. It is a current-asset component shown as "Student".
    ''' </summary>
    Private Function Students(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim student As Decimal, stdTotal As Object
            student = 0
            stdTotal = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 38" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If stdTotal IsNot Nothing Then
                If stdTotal.ToString.Length > 0 Then
                    student = CDec(stdTotal)
                Else
                    student = 0
                End If
            End If
            Return student
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Level 39 total. It is a current-asset component shown as "Patient".
    ''' </summary>
    Private Function Patients(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim patient As Decimal, patTotal As Object
            patient = 0
            patTotal = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 39" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If patTotal IsNot Nothing Then
                If patTotal.ToString.Length > 0 Then
                    patient = CDec(patTotal)
                Else
                    patient = 0
                End If
            End If
            Return patient
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Level 27 total. It is a current-asset component shown as "Cash in Hand".
    ''' </summary>
    Private Function Cash(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim cashinHand As Decimal, cshTotal As Object
            cashinHand = 0
            cshTotal = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 27" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If cshTotal IsNot Nothing Then
                If cshTotal.ToString.Length > 0 Then
                    cashinHand = CDec(cshTotal)
                Else
                    cashinHand = 0
                End If
            End If
            Return cashinHand
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Level 28 total. It is a current-asset component shown as "Bank Account".
    ''' </summary>
    Private Function Bank(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim bankCr As Decimal, bnkTotal As Object
            bankCr = 0
            bnkTotal = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 28" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If bnkTotal IsNot Nothing Then
                If bnkTotal.ToString.Length > 0 Then
                    bankCr = CDec(bnkTotal)
                Else
                    bankCr = 0
                End If
            End If
            Return bankCr
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Level 6 total, kept with its sign. The caller's sign test decides whether it appears on the
    ''' asset side, on the liabilities side negated, or not at all.
    ''' </summary>
    Private Function OpenBal(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim openingBal As Decimal, opbTotal As Object
            openingBal = 0
            opbTotal = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 6" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If opbTotal IsNot Nothing Then
                If opbTotal.ToString.Length > 0 Then
                    openingBal = CDec(opbTotal)
                Else
                    openingBal = 0
                End If
            End If
            Return openingBal
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Level 37 total, kept with its sign so the caller can split it the same way as the opening
    ''' difference.
    ''' </summary>
    Private Function RoundOffBal(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim roundOff As Decimal, roufTotal As Object
            roundOff = 0
            roufTotal = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 37" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If roufTotal IsNot Nothing Then
                If roufTotal.ToString.Length > 0 Then
                    roundOff = CDec(roufTotal)
                Else
                    roundOff = 0
                End If
            End If
            Return roundOff
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function

    'right
    Private Function CapitalAccount(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        ' Liability-side functions negate each amount inside the SUM, so the returned value is the
        ' opposite of the raw ledger sum. An empty result still gives 0. This one covers level 7,
        ' shown as "Capital Account".
        Try
            Dim capAcc As Decimal, capTotal As Object
            capAcc = 0
            capTotal = oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 7" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If capTotal IsNot Nothing Then
                If capTotal.ToString.Length > 0 Then
                    capAcc = CDec(capTotal)
                Else
                    capAcc = 0
                End If
            End If
            Return capAcc
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Level 16 negated total, shown as the "Reserve &amp; Surplus" main row when nonzero.
    ''' </summary>
    Private Function ReserveSurplus(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim reservSurplus As Decimal, resTotal As Object
            reservSurplus = 0
            resTotal = oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 16" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If resTotal IsNot Nothing Then
                If resTotal.ToString.Length > 0 Then
                    reservSurplus = CDec(resTotal)
                Else
                    reservSurplus = 0
                End If
            End If
            Return reservSurplus
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Level 8 negated total. It is part of the "Loans" group and also listed as its own "Loans"
    ''' sub row.
    ''' </summary>
    Private Function Loans(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim loan As Decimal, lnTotal As Object
            loan = 0
            lnTotal = oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 8" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If lnTotal IsNot Nothing Then
                If lnTotal.ToString.Length > 0 Then
                    loan = CDec(lnTotal)
                Else
                    loan = 0
                End If
            End If
            Return loan
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Level 17 negated total. It is a loan-group component shown as "Bank OD Accounts".
    ''' </summary>
    Private Function BankODAccounts(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim bankODlon As Decimal, bnodTotal As Object
            bankODlon = 0
            bnodTotal = oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 17" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If bnodTotal IsNot Nothing Then
                If bnodTotal.ToString.Length > 0 Then
                    bankODlon = CDec(bnodTotal)
                Else
                    bankODlon = 0
                End If
            End If
            Return bankODlon
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Level 18 negated total. It is a loan-group component shown as "Secured Loans".
    ''' </summary>
    Private Function SecuredLoans(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim secLoan As Decimal, secTotal As Object
            secLoan = 0
            secTotal = oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 18" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If secTotal IsNot Nothing Then
                If secTotal.ToString.Length > 0 Then
                    secLoan = CDec(secTotal)
                Else
                    secLoan = 0
                End If
            End If
            Return secLoan
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Level 19 negated total. It is a loan-group component shown as "Unsecured Loans".
    ''' </summary>
    Private Function UnSecuredLoans(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim unSecLoan As Decimal, unSecTotal As Object
            unSecLoan = 0
            unSecTotal = oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 19" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If unSecTotal IsNot Nothing Then
                If unSecTotal.ToString.Length > 0 Then
                    unSecLoan = CDec(unSecTotal)
                Else
                    unSecLoan = 0
                End If
            End If
            Return unSecLoan
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Level 9 negated total. It is the direct part of the current-liabilities group and repeated
    ''' as a sub row.
    ''' </summary>
    Private Function CurrentLiabilities(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim crtLiab As Decimal, crtLbTotal As Object
            crtLiab = 0
            crtLbTotal = oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 9" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If crtLbTotal IsNot Nothing Then
                If crtLbTotal.ToString.Length > 0 Then
                    crtLiab = CDec(crtLbTotal)
                Else
                    crtLiab = 0
                End If
            End If
            Return crtLiab
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Level 20 negated total. It is a current-liability component shown as "Duties and Taxes".
    ''' </summary>
    Private Function DutiesTaxes(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim dutyTax As Decimal, tadTotal As Object
            dutyTax = 0
            tadTotal = oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 20" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If tadTotal IsNot Nothing Then
                If tadTotal.ToString.Length > 0 Then
                    dutyTax = CDec(tadTotal)
                Else
                    dutyTax = 0
                End If
            End If
            Return dutyTax
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Level 21 negated total. It is a current-liability component shown as "Provisions".
    ''' </summary>
    Private Function Provisions(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim provision As Decimal, proTotal As Object
            provision = 0
            proTotal = oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 21" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If proTotal IsNot Nothing Then
                If proTotal.ToString.Length > 0 Then
                    provision = CDec(proTotal)
                Else
                    provision = 0
                End If
            End If
            Return provision
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Level 22 negated total. It is a current-liability component shown as "Sundry Creditors".
    ''' </summary>
    Private Function SundryCreditors(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim credit As Decimal, creTotal As Object
            credit = 0
            creTotal = oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 22" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If creTotal IsNot Nothing Then
                If creTotal.ToString.Length > 0 Then
                    credit = CDec(creTotal)
                Else
                    credit = 0
                End If
            End If
            Return credit
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Level 36 negated total. It is a current-liability component shown as "Supplier".
    ''' </summary>
    Private Function Supplier(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim suplier As Decimal, supTotal As Object
            suplier = 0
            supTotal = oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 36" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If supTotal IsNot Nothing Then
                If supTotal.ToString.Length > 0 Then
                    suplier = CDec(supTotal)
                Else
                    suplier = 0
                End If
            End If
            Return suplier
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Level 40 negated total, the last current-liability component, shown as "Employee".
    ''' </summary>
    Private Function Employee(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim employ As Decimal, empTotal As Object
            employ = 0
            empTotal = oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 40" & " AND ( journal_dt BETWEEN " & fromDt.ToLongDateString.ToSaveSql & " AND " & toDate.ToLongDateString.ToSaveSql & ")")
            If empTotal IsNot Nothing Then
                If empTotal.ToString.Length > 0 Then
                    employ = CDec(empTotal)
                Else
                    employ = 0
                End If
            End If
            Return employ
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    'End balance

    Private Sub ShowStopWatch(stepinfo As String)
        ' Reports the stopwatch's accumulated time in a message box with a caller-supplied step
        ' label. It does not stop or reset the stopwatch.
        Try
            ' Get the elapsed time as a TimeSpan value.
            Dim ts As TimeSpan = stopWatch.Elapsed

            ' Format and display the TimeSpan value.
            Dim elapsedTime As String = String.Format("{0:00}:{1:00}:{2:00}.{3:00}",
                ts.Hours, ts.Minutes, ts.Seconds,
                ts.Milliseconds / 10)
            ' Milliseconds are divided by 10 to show hundredths. For example, an elapsed time of 1
            ' minute 5.432 seconds gives 432 / 10 = 43.2, displayed as "00:01:05.43".
            MessageBox.Show("Completed Successfully Step " & stepinfo & "  :: Exec Time " & elapsedTime)
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
