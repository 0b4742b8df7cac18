' Produces two period reports from the ledger: a single profit-and-loss figure and a two-sided
' balance sheet table. ProfitAndLossAc gets each income and expense total from other members of
' this class for one date range and nets them. MakeBalanceSheet gets the asset, liability and
' capital totals the same way, adds per-account detail rows from grouped AccountsLedger queries,
' and lays everything out as heading and detail rows. The balance sheet does not compute profit
' itself: the caller passes it in as NetProfit, and it becomes the last row on the liabilities
' side. Errors raised inside each method's Try block are shown through
' HisabError.clsCommon.ShowError rather than rethrown.
Imports HisabSys
Namespace HisabGST
Partial Public Class oAccounts

        ''' <summary>
        ''' Each text is found by its position in the array, so reordering an array changes the text
        ''' that any stored index maps to.
        ''' </summary>
        Public aAcUnderGroup() As String = {"Ledger Only", "Group and Ledger", "Group Only"}
        Public aDrSide() As String = {"Cr", "Dr"}
        Public aYesNo() As String = {"No", "Yes"}
        Public aDocuEntryTyp() As String = {"Advance", "Against Ref.", "New Referance", "On Account"}

    ''' <summary>
    ''' Nets every trading and profit-and-loss total for DtFrom to DtTo into one figure. Each
    ''' component comes from a separately named member of this class called with the same range.
    ''' Direct income, direct expense and stock make up the trading result; the indirect items and
    ''' round-off are then applied to it. If anything throws, the error is shown and the function
    ''' ends without reaching Return, so the caller gets the Decimal default of 0.
    ''' </summary>
    Public Function ProfitAndLossAc(ByVal DtFrom As Date, ByVal DtTo As Date) As Decimal
        Try
            Dim OpeningStock As Decimal = 0
            Dim OpeningStockSubHead As Decimal = 0
            Dim PurchaseAmount As Decimal = 0
            Dim Transportation As Decimal = 0
            Dim DirectExpence As Decimal = 0
            Dim InDirectExpenceAmount As Decimal = 0
            Dim SalesAmount As Decimal = 0
            Dim ClosingStock As Decimal = 0
            Dim InDirectIncomeAmount As Decimal = 0
            Dim OtherOperatingExpense As Decimal = 0
            Dim DiscountAllowed As Decimal = 0
            Dim DiscountReceived As Decimal = 0
            Dim OtherOperatingIncome As Decimal = 0
            Dim DirectIncome As Decimal = 0
            Dim RoundOff As Decimal = 0
            Dim ProfitAndLoss As Decimal = 0
            Dim SaleGST As Decimal = 0
            ' This compares the full Date values, time included. The company-level opening stock
            ' is added only when the report starts exactly on the company opening date. For any
            ' later start, the stock carried in comes from PreviousStock alone.
            If DtFrom = HisabSys.BusinessData.Options.Company.OpeningDt Then
                OpeningStock = Me.OpeningStock + Me.PreviousStock(DtFrom)
            Else
                OpeningStock = Me.PreviousStock(DtFrom)
            End If
            ' Each call below is made with the same range, one after another. A failure in any of
            ' them drops straight to the Catch, and none of the later totals are computed.
            PurchaseAmount = Me.PurchaseAmount(DtFrom, DtTo)
            Transportation = Me.Transportation(DtFrom, DtTo)
            OtherOperatingExpense = Me.OtherOperatingExpense(DtFrom, DtTo)
            DiscountAllowed = Me.DiscountAllowed(DtFrom, DtTo)
            DirectExpence = Me.DirectExpence(DtFrom, DtTo)
            InDirectExpenceAmount = Me.InDirectExpenceAmount(DtFrom, DtTo)
            SalesAmount = Me.SalesAmount(DtFrom, DtTo)
            DiscountReceived = Me.DiscountReceived(DtFrom, DtTo)
            OtherOperatingIncome = Me.OtherOperatingIncome(DtFrom, DtTo)
            DirectIncome = Me.DirectIncome(DtFrom, DtTo)
            ClosingStock = Me.ClosingStock(DtFrom, DtTo)
            InDirectIncomeAmount = Me.InDirectIncomeAmount(DtFrom, DtTo)
            RoundOff = Me.RoundOffBal(DtFrom, DtTo)
            SaleGST = Me.SalePurchaseGST(DtFrom, DtTo)
            ' Example: sales 1000 plus closing stock 200, with every other income at 0, gives
            ' TotalBusinessIncome 1200.
            Dim TotalBusinessIncome As Decimal = SalesAmount + DiscountReceived + OtherOperatingIncome + DirectIncome + ClosingStock
            ' OpeningStockSubHead stays 0 in this method, so it adds nothing. Example: opening
            ' stock 300 plus purchases 500 gives TotalBusinessExpences 800.
            Dim TotalBusinessExpences As Decimal = OpeningStock + OpeningStockSubHead + PurchaseAmount + Transportation + OtherOperatingExpense + DiscountAllowed + DirectExpence
            ' Continuing the example with SaleGST 0: 1200 minus 800 plus 0 gives 400. SaleGST is
            ' added, not subtracted, so its sign decides whether it raises or lowers the result.
            ProfitAndLoss = TotalBusinessIncome - TotalBusinessExpences + SaleGST
            ' Continuing with indirect income 50, indirect expense 120 and round-off 2: 400 plus
            ' 50 minus 120 minus 2 gives 328, which is the value returned.
            Dim GrossProfit As Decimal = ProfitAndLoss + InDirectIncomeAmount - InDirectExpenceAmount - RoundOff

            Return GrossProfit
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds the balance sheet as one table. Each row carries a liabilities-side entry in the
    ''' MainHead, SubHead, SubHeadValue and MainHeadValue columns and an assets-side entry in the
    ''' columns ending in 2. The totals are fetched before the Try block, so a failure there reaches
    ''' the caller. A failure inside the Try is shown, and the partly built tblCombined is returned;
    ''' it has no columns at all if the failure happens before they are added.
    ''' </summary>
    Public Function MakeBalanceSheet(DtFrom As Date, DtTo As Date, NetProfit As Decimal) As DataTable
        Dim Liabilities As Decimal = 0
        Dim Assets As Decimal = 0
        Dim OpeningBalance As Decimal = 0
        Dim CapitalAccount As Decimal = 0
        Dim Loans As Decimal = 0
        Dim CurrentLiabilities As Decimal = 0
        Dim FixedAssets As Decimal = 0
        Dim Investments As Decimal = 0
        Dim CurrentAssets As Decimal = 0
        Dim BranchDevision As Decimal = 0
        Dim MiscExpense As Decimal = 0
        Dim SuspenseAccount As Decimal = 0
        Dim ReserveSurplus As Decimal = 0
        Dim BankODAccounts As Decimal = 0
        Dim SecuredLoans As Decimal = 0
        Dim UnSecuredLoans As Decimal = 0
        Dim DutiesTaxes As Decimal = 0
        Dim Provisions As Decimal = 0
        Dim SundryCreditors As Decimal = 0
        Dim ClosingStock As Decimal = 0
        Dim Deposits As Decimal = 0
        Dim Advances As Decimal = 0
        Dim SundryDebtors As Decimal = 0
        Dim Cash As Decimal = 0
        Dim Bank As Decimal = 0
        Dim Customers As Decimal = 0
        Dim Suppliers As Decimal = 0
        Dim Students As Decimal = 0
        Dim Patients As Decimal = 0
        Dim Employee As Decimal = 0
        Dim Commission As Decimal = 0
        Dim Transporter As Decimal = 0
        Dim TDS As Decimal = 0
        Dim TCSPaid As Decimal = 0
        Dim TCSReceived As Decimal = 0
        Dim tblCombined As New DataTable("tblCombined") 'could be given any name
        Dim col As DataColumn
        ' tblTemp1 collects the assets side and tblTemp2 the liabilities side. They are kept apart
        ' so that each side can be filled in its own order and then zipped together row by row at
        ' the end.
        Dim tblTemp1 As New DataTable("tmp1")
        Dim tblLib As New DataTable
        Dim tblAss As New DataTable
        Dim tblTempAss As New DataTable
        Dim tblTempLib As New DataTable
        ' The sl column numbers rows 1, 2, 3 and so on as they are added. The zip step later
        ' copies these numbers into the combined table.
        col = New DataColumn
        With col
            .DataType = System.Type.GetType("System.Int32")
            .ColumnName = "sl"
            .AutoIncrement = True
            .AutoIncrementSeed = 1
            .AutoIncrementStep = 1
        End With
        tblTemp1.Columns.Add(col)
        col = New DataColumn
        With col
            .DataType = System.Type.GetType("System.String")
            .ColumnName = "MainHead"
            .AllowDBNull = True
        End With
        tblTemp1.Columns.Add(col)
        col = New DataColumn
        With col
            .DataType = System.Type.GetType("System.String")
            .ColumnName = "SubHead"
            .AllowDBNull = True
        End With
        tblTemp1.Columns.Add(col)
        col = New DataColumn
        With col
            .DataType = System.Type.GetType("System.Decimal")
            .ColumnName = "SubHeadValue"
            .AllowDBNull = True
        End With
        tblTemp1.Columns.Add(col)
        col = New DataColumn
        With col
            .DataType = System.Type.GetType("System.Decimal")
            .ColumnName = "MainHeadValue"
            .AllowDBNull = True
        End With
        tblTemp1.Columns.Add(col)
        Dim dsCombined As New DataSet
        dsCombined.Tables.Add(tblTemp1)
        ' Clone copies the schema, including the auto-increment sl column, but no rows, so
        ' tblTemp2 numbers its own rows from 1 independently of tblTemp1.
        Dim tblTemp2 As DataTable = tblTemp1.Clone
        tblTemp2.TableName = "tmp2"
        dsCombined.Tables.Add(tblTemp2)
        Dim BS As New BindingSource
        BS.DataSource = tblTemp1

        Liabilities = Me.Liabilities(DtFrom, DtTo)
        Assets = Me.Assets(DtFrom, DtTo)
        OpeningBalance = Me.OpenBal(DtFrom, DtTo)
        CapitalAccount = Me.CapitalAccount(DtFrom, DtTo)
        Loans = Me.Loans(DtFrom, DtTo)
        CurrentLiabilities = Me.CurrentLiabilities(DtFrom, DtTo)
        FixedAssets = Me.FixedAssets(DtFrom, DtTo)
        Investments = Me.InvestmentsAmount(DtFrom, DtTo)
        CurrentAssets = Me.CurrentAssets(DtFrom, DtTo)
        BranchDevision = Me.BranchDevision(DtFrom, DtTo)
        MiscExpense = Me.MiscExpense(DtFrom, DtTo)
        SuspenseAccount = Me.SuspenseAccount(DtFrom, DtTo)
        ReserveSurplus = Me.ReserveSurplus(DtFrom, DtTo)
        BankODAccounts = Me.BankODAccounts(DtFrom, DtTo)
        SecuredLoans = Me.SecuredLoans(DtFrom, DtTo)
        UnSecuredLoans = Me.UnSecuredLoans(DtFrom, DtTo)
        DutiesTaxes = Me.DutiesTaxes(DtFrom, DtTo)
        Provisions = Me.Provisions(DtFrom, DtTo)
        SundryCreditors = Me.SundryCreditors(DtFrom, DtTo)
        ClosingStock = Me.ClosingStock(DtFrom, DtTo)
        Deposits = Me.Deposits(DtFrom, DtTo)
        Advances = Me.Advancess(DtFrom, DtTo)
        SundryDebtors = Me.SundryDebtors(DtFrom, DtTo)
        Cash = Me.Cash(DtFrom, DtTo)
        Bank = Me.Bank(DtFrom, DtTo)
        Customers = Me.Customers(DtFrom, DtTo)
        Suppliers = Me.Supplier(DtFrom, DtTo)
        Students = Me.Students(DtFrom, DtTo)
        Patients = Me.Patients(DtFrom, DtTo)
        Employee = Me.Employee(DtFrom, DtTo)
        Commission = Me.CommissionAgent(DtFrom, DtTo)
        TCSPaid = Me.TCSPaid(DtFrom, DtTo)
        TCSReceived = Me.TCSReceived(DtFrom, DtTo)
        Transporter = Me.Transporter(DtFrom, DtTo)
        Try
            ' A heading row fills only MainHead and MainHeadValue. Detail rows fill only SubHead
            ' and SubHeadValue. The unused cells stay DBNull, which is how a row is told apart as
            ' a heading or a detail line.
            If FixedAssets <> 0 Then
                Dim dr As DataRow = tblTemp1.NewRow
                dr("MainHead") = "Fixed Assets"
                dr("MainHeadValue") = FixedAssets
                tblTemp1.Rows.Add(dr)
            End If
            Dim BS1 As New BindingSource
            Dim tblFixed1 As New DataTable
            ' Sums ledger amounts for each DrAccNm where PrimaryLavelID is 10 and journal_dt falls
            ' within the range. BETWEEN includes both end dates. Converting each date to its long
            ' date string and back drops the time of day before it is formatted for SQL.
            BS1.DataSource = DataMaster.oSQL.openQuery("SELECT DrAccNm as nm,SUM(amount) AS amount FROM AccountsLedger " _
                                                      & "WHERE PrimaryLavelID=" & 10 & " AND ( journal_dt BETWEEN " _
                                                      & oLIB.Dates.ToSaveSql(CDate(DtFrom.ToLongDateString())) _
                                                      & " AND " & oLIB.Dates.ToSaveSql(CDate(DtTo.ToLongDateString())) _
                                                      & ") GROUP BY DrAccNm", eConnString.BussinessOrData, -100)
            tblFixed1 = BS1.DataSource
            ' Each resulting account becomes a detail row under the heading added just before it.
            ' An account whose sum is 0 is left out.
            If tblFixed1.Rows.Count > 0 Then
                For i As Integer = 0 To tblFixed1.Rows.Count - 1
                    Dim SubHeadText As String = ""
                    Dim SubHeadAmountOrCount As Decimal = 0
                    SubHeadText = tblFixed1.Rows(i).Item("nm").ToString
                    ' When an account's amounts are all NULL, SUM returns NULL. That NULL is
                    ' turned into 0 here, so the account is then skipped by the check below.
                    SubHeadAmountOrCount = CDec(IIf(IsDBNull(tblFixed1.Rows(i).Item("amount")), 0, tblFixed1.Rows(i).Item("amount")))
                    If SubHeadAmountOrCount <> 0 Then
                        Dim dr As DataRow = tblTemp1.NewRow
                        dr("SubHead") = SubHeadText
                        dr("SubHeadValue") = SubHeadAmountOrCount
                        tblTemp1.Rows.Add(dr)
                    End If
                Next
            End If
            If Investments <> 0 Then
                Dim dr As DataRow = tblTemp1.NewRow
                dr("MainHead") = "Investments"
                dr("MainHeadValue") = Investments
                tblTemp1.Rows.Add(dr)
            End If

            ' Example: closing stock 200, sundry debtors 100, customers 40, cash 50 and bank 300,
            ' with the rest at 0, gives a Current Assets heading of 690. Every component is added
            ' as it stands, so a negative component lowers the heading.
            Dim TotalCurrentAssets As Decimal = CurrentAssets + ClosingStock + Deposits + Advances + SundryDebtors + _
                                     Customers + Students + Patients + Cash + Bank + TCSPaid
            If TotalCurrentAssets <> 0 Then
                Dim dr As DataRow = tblTemp1.NewRow
                dr("MainHead") = "Current Assets"
                dr("MainHeadValue") = TotalCurrentAssets
                tblTemp1.Rows.Add(dr)
            End If

            ' The detail rows below show the fixed components in a set order. CurrentAssets itself
            ' gets no detail row of its own; its accounts appear through the query that follows.
            If ClosingStock <> 0 Then
                Dim dr As DataRow = tblTemp1.NewRow
                dr("SubHead") = "Closing Stock"
                dr("SubHeadValue") = ClosingStock
                tblTemp1.Rows.Add(dr)
            End If
            If Deposits <> 0 Then
                Dim dr As DataRow = tblTemp1.NewRow
                dr("SubHead") = "Deposits (Assets)"
                dr("SubHeadValue") = Deposits
                tblTemp1.Rows.Add(dr)
            End If
            If Advances <> 0 Then
                Dim dr As DataRow = tblTemp1.NewRow
                dr("SubHead") = "Loan Advances (Assets)"
                dr("SubHeadValue") = Advances
                tblTemp1.Rows.Add(dr)
            End If
            Dim TotalSundryDebitors As Decimal = 0
            ' Debtors, customers, students and patients are shown together as one Sundry Debtors
            ' line. In the earlier example this is 100 plus 40, giving 140.
            TotalSundryDebitors = SundryDebtors + Customers + Students + Patients
            If TotalSundryDebitors <> 0 Then
                Dim dr As DataRow = tblTemp1.NewRow
                dr("SubHead") = "Sundry Debtors"
                dr("SubHeadValue") = TotalSundryDebitors
                tblTemp1.Rows.Add(dr)
            End If
            If Cash <> 0 Then
                Dim dr As DataRow = tblTemp1.NewRow
                dr("SubHead") = "Cash-in-hand"
                dr("SubHeadValue") = Cash
                tblTemp1.Rows.Add(dr)
            End If
            If Bank <> 0 Then
                Dim dr As DataRow = tblTemp1.NewRow
                dr("SubHead") = "Bank Account"
                dr("SubHeadValue") = Bank
                tblTemp1.Rows.Add(dr)
            End If
            If TCSPaid <> 0 Then
                Dim dr As DataRow = tblTemp1.NewRow
                dr("SubHead") = "TCS Paid"
                dr("SubHeadValue") = TCSPaid
                tblTemp1.Rows.Add(dr)
            End If
            Dim BS2 As New BindingSource
            Dim tblCurrentAssets As New DataTable
            ' Same grouped query as the fixed-asset one, but for PrimaryLavelID 12. Its account
            ' rows follow the fixed current-asset detail lines.
            BS2.DataSource = DataMaster.oSQL.openQuery("SELECT DrAccNm as nm,SUM(amount) AS amount FROM AccountsLedger " _
                                                      & "WHERE PrimaryLavelID=" & 12 & " AND ( journal_dt BETWEEN " _
                                                      & oLIB.Dates.ToSaveSql(CDate(DtFrom.ToLongDateString())) _
                                                      & " AND " & oLIB.Dates.ToSaveSql(CDate(DtTo.ToLongDateString())) _
                                                      & ") GROUP BY DrAccNm", eConnString.BussinessOrData, -100)
            tblCurrentAssets = BS2.DataSource
            If tblCurrentAssets.Rows.Count > 0 Then
                For i As Integer = 0 To tblCurrentAssets.Rows.Count - 1
                    Dim SubHeadText As String = ""
                    Dim SubHeadAmountOrCount As Decimal = 0
                    SubHeadText = tblCurrentAssets.Rows(i).Item("nm").ToString
                    SubHeadAmountOrCount = CDec(IIf(IsDBNull(tblCurrentAssets.Rows(i).Item("amount")), 0, tblCurrentAssets.Rows(i).Item("amount")))
                    If SubHeadAmountOrCount <> 0 Then
                        Dim dr As DataRow = tblTemp1.NewRow
                        dr("SubHead") = SubHeadText
                        dr("SubHeadValue") = SubHeadAmountOrCount
                        tblTemp1.Rows.Add(dr)
                    End If
                Next
            End If
            '___________________Liabilities__________________________________________________________'
            If Loans < 0 Then
                Dim dr As DataRow = tblTemp1.NewRow
                dr("MainHead") = "Loans"
                dr("MainHeadValue") = -1 * Loans
                tblTemp1.Rows.Add(dr)
            End If
            If BankODAccounts < 0 Then
                Dim dr As DataRow = tblTemp1.NewRow
                dr("MainHead") = "Bank Loan"
                dr("MainHeadValue") = -1 * BankODAccounts
                tblTemp1.Rows.Add(dr)
            End If
            If SecuredLoans < 0 Then
                Dim dr As DataRow = tblTemp1.NewRow
                dr("MainHead") = "Secured Loan"
                dr("MainHeadValue") = -1 * SecuredLoans
                tblTemp1.Rows.Add(dr)
            End If
            If UnSecuredLoans < 0 Then
                Dim dr As DataRow = tblTemp1.NewRow
                dr("MainHead") = "Unsecured Loan"
                dr("MainHeadValue") = -1 * UnSecuredLoans
                tblTemp1.Rows.Add(dr)
            End If
            ' A negative DutiesTaxes balance is shown on the assets side as an advance. A positive
            ' one is counted in Current Liabilities instead.
            If DutiesTaxes < 0 Then
                Dim dr As DataRow = tblTemp1.NewRow
                dr("MainHead") = "Advance Tax / TDS"
                dr("MainHeadValue") = -1 * DutiesTaxes
                tblTemp1.Rows.Add(dr)
            End If
            CapitalAccount = Me.CapitalAccount(DtFrom, DtTo)
            If CapitalAccount <> 0 Then
                Dim dr As DataRow = tblTemp2.NewRow
                dr("MainHead") = "Capital Account"
                dr("MainHeadValue") = CapitalAccount
                tblTemp2.Rows.Add(dr)
            End If

            Dim BS4 As New BindingSource
            Dim tblCapital As New DataTable
            ' This query negates each amount, unlike the asset queries, so the balances on this
            ' side come out with the opposite sign. It lists the accounts for PrimaryLavelID 7
            ' under the Capital Account heading.
            BS4.DataSource = DataMaster.oSQL.openQuery("SELECT DrAccNm as nm,SUM(-1 * amount) AS amount FROM AccountsLedger " _
                                                      & "WHERE PrimaryLavelID=" & 7 & " AND ( journal_dt BETWEEN " _
                                                      & oLIB.Dates.ToSaveSql(CDate(DtFrom.ToLongDateString())) _
                                                      & " AND " & oLIB.Dates.ToSaveSql(CDate(DtTo.ToLongDateString())) _
                                                      & ") GROUP BY DrAccNm", eConnString.BussinessOrData, -100)
            tblCapital = BS4.DataSource
            If tblCapital.Rows.Count > 0 Then
                For i As Integer = 0 To tblCapital.Rows.Count - 1
                    Dim SubHeadText As String = ""
                    Dim SubHeadAmountOrCount As Decimal = 0
                    SubHeadText = tblCapital.Rows(i).Item("nm").ToString
                    SubHeadAmountOrCount = CDec(IIf(IsDBNull(tblCapital.Rows(i).Item("amount")), 0, tblCapital.Rows(i).Item("amount")))
                    If SubHeadAmountOrCount <> 0 Then
                        Dim dr As DataRow = tblTemp2.NewRow
                        dr("SubHead") = SubHeadText
                        dr("SubHeadValue") = SubHeadAmountOrCount
                        tblTemp2.Rows.Add(dr)
                    End If
                Next
            End If
            ReserveSurplus = Me.ReserveSurplus(DtFrom, DtTo)
            If ReserveSurplus <> 0 Then
                Dim dr As DataRow = tblTemp2.NewRow
                dr("MainHead") = "Reserve & Surplus"
                dr("MainHeadValue") = ReserveSurplus
                tblTemp2.Rows.Add(dr)
            End If


            ' Each of these is the positive counterpart of the below-zero checks above. This
            ' ensures each loan balance lands on exactly one side.
            If Loans > 0 Then
                Dim dr As DataRow = tblTemp2.NewRow
                dr("MainHead") = "Loans"
                dr("MainHeadValue") = Loans
                tblTemp2.Rows.Add(dr)
            End If
            If BankODAccounts > 0 Then
                Dim dr As DataRow = tblTemp2.NewRow
                dr("MainHead") = "Bank Loan"
                dr("MainHeadValue") = BankODAccounts
                tblTemp2.Rows.Add(dr)
            End If
            If SecuredLoans > 0 Then
                Dim dr As DataRow = tblTemp2.NewRow
                dr("MainHead") = "Secured Loan"
                dr("MainHeadValue") = SecuredLoans
                tblTemp2.Rows.Add(dr)
            End If
            If UnSecuredLoans > 0 Then
                Dim dr As DataRow = tblTemp2.NewRow
                dr("MainHead") = "Unsecured Loan"
                dr("MainHeadValue") = UnSecuredLoans
                tblTemp2.Rows.Add(dr)
            End If

            ' TCS received is listed only when positive. A zero or negative balance produces no
            ' row on either side.
            If TCSReceived > 0 Then
                Dim dr As DataRow = tblTemp2.NewRow
                dr("MainHead") = "TCS Received"
                dr("MainHeadValue") = TCSReceived
                tblTemp2.Rows.Add(dr)
            End If
            ' Only a positive DutiesTaxes is included, which matches the row added just below.
            ' Example: DutiesTaxes 300, sundry creditors 1000 and suppliers 200 give 1500.
            Dim TotalCurrentLiabilities As Decimal = If(DutiesTaxes > 0, DutiesTaxes, 0) + CurrentLiabilities + Provisions + _
                                          SundryCreditors + Suppliers + Employee + Commission + Transporter
            If TotalCurrentLiabilities <> 0 Then
                Dim dr As DataRow = tblTemp2.NewRow
                dr("MainHead") = "Current Liabilities"
                dr("MainHeadValue") = TotalCurrentLiabilities
                tblTemp2.Rows.Add(dr)
            End If
            Dim BS3 As New BindingSource
            Dim tblCurrentLiabilities As New DataTable
            ' Negated sums for each account with PrimaryLavelID 9. These are listed as detail rows
            ' under Current Liabilities, before the fixed detail lines.
            BS3.DataSource = DataMaster.oSQL.openQuery("SELECT DrAccNm as nm,SUM(-1 * amount) AS amount FROM AccountsLedger " _
                                                      & "WHERE PrimaryLavelID=" & 9 & " AND ( journal_dt BETWEEN " _
                                                      & oLIB.Dates.ToSaveSql(CDate(DtFrom.ToLongDateString())) _
                                                      & " AND " & oLIB.Dates.ToSaveSql(CDate(DtTo.ToLongDateString())) _
                                                      & ") GROUP BY DrAccNm", eConnString.BussinessOrData, -100)
            tblCurrentLiabilities = BS3.DataSource

            If tblCurrentLiabilities.Rows.Count > 0 Then
                For i As Integer = 0 To tblCurrentLiabilities.Rows.Count - 1
                    Dim SubHeadText As String = ""
                    Dim SubHeadAmountOrCount As Decimal = 0
                    SubHeadText = tblCurrentLiabilities.Rows(i).Item("nm").ToString
                    SubHeadAmountOrCount = CDec(IIf(IsDBNull(tblCurrentLiabilities.Rows(i).Item("amount")), 0, tblCurrentLiabilities.Rows(i).Item("amount")))
                    If SubHeadAmountOrCount <> 0 Then
                        Dim dr As DataRow = tblTemp2.NewRow
                        dr("SubHead") = SubHeadText
                        dr("SubHeadValue") = SubHeadAmountOrCount
                        tblTemp2.Rows.Add(dr)
                    End If
                Next
            End If
            If DutiesTaxes > 0 Then
                Dim dr As DataRow = tblTemp2.NewRow
                dr("SubHead") = "Duties and Taxes"
                dr("SubHeadValue") = DutiesTaxes
                tblTemp2.Rows.Add(dr)
            End If
            If Provisions <> 0 Then
                Dim dr As DataRow = tblTemp2.NewRow
                dr("SubHead") = "Provisions"
                dr("SubHeadValue") = Provisions
                tblTemp2.Rows.Add(dr)
            End If
            Dim TotalSundryCreditors As Decimal = 0
            ' Creditors, suppliers, employees, commission agents and transporters are shown
            ' together as one Sundry Creditors line.
            TotalSundryCreditors = SundryCreditors + Suppliers + Employee + Commission + Transporter
            If TotalSundryCreditors <> 0 Then
                Dim dr As DataRow = tblTemp2.NewRow
                dr("SubHead") = "Sundry Creditors"
                dr("SubHeadValue") = TotalSundryCreditors
                tblTemp2.Rows.Add(dr)
            End If
            ' These rows go to tblTemp1. Although they are written after the liabilities code,
            ' they land on the assets side after its earlier rows. Their place in the code does
            ' not affect the order of the liabilities side.
            If BranchDevision <> 0 Then
                Dim dr As DataRow = tblTemp1.NewRow
                dr("MainHead") = "Branch / Divisions"
                dr("MainHeadValue") = BranchDevision
                tblTemp1.Rows.Add(dr)
            End If
            If MiscExpense <> 0 Then
                Dim dr As DataRow = tblTemp1.NewRow
                dr("MainHead") = "Misc. Expenses (Assets)"
                dr("MainHeadValue") = MiscExpense
                tblTemp1.Rows.Add(dr)
            End If
            If SuspenseAccount <> 0 Then
                Dim dr As DataRow = tblTemp1.NewRow
                dr("MainHead") = "Suspense Account"
                dr("MainHeadValue") = SuspenseAccount
                tblTemp1.Rows.Add(dr)
            End If
            ' A positive difference is shown on the assets side; a negative one on the liabilities
            ' side, negated so it reads positive.
            If OpeningBalance > 0 Then
                Dim dr As DataRow = tblTemp1.NewRow
                dr("MainHead") = "Difference in Opening Balance"
                dr("MainHeadValue") = OpeningBalance
                tblTemp1.Rows.Add(dr)
            End If
            Dim PandLAcOpening As Decimal = 0
            Dim PandLAcCurrent As Decimal = 0

            ' NetProfit is used exactly as passed in. Any nonzero value, positive or negative,
            ' becomes the Profit & Loss Current row on the liabilities side.
            PandLAcCurrent = NetProfit

            ' This counts how many blank liabilities rows are needed so that the closing rows
            ' added after the padding line up with the bottom of the assets side. One is
            ' subtracted for each of those closing rows that will be written. Example: 12 asset
            ' rows and 7 liability rows, with a nonzero profit and a negative opening difference,
            ' give 12 minus 7 minus 1 minus 1, which is 3 blank rows. The liabilities side then
            ' ends at 12 rows.
            Dim isum As Integer = 0
            isum = tblTemp1.Rows.Count - tblTemp2.Rows.Count
            If PandLAcOpening <> 0 Then
                isum = isum - 1
            End If
            If PandLAcCurrent <> 0 Then
                isum = isum - 1
            End If
            If OpeningBalance < 0 Then
                isum = isum - 1
            End If

            ' Padding happens only when the gap is at least one row; a gap of zero or less adds no
            ' blank rows.
            If isum > 0 Then
                For j As Integer = 0 To isum - 1
                    Dim dr As DataRow = tblTemp2.NewRow
                    tblTemp2.Rows.Add(dr)
                Next
            End If
            ' These rows are added after the padding, so they sit at the foot of the liabilities
            ' side. Their order here is the order in which they appear.
            If OpeningBalance < 0 Then
                Dim dr As DataRow = tblTemp2.NewRow
                dr("MainHead") = "Difference in Opening Balance"
                dr("MainHeadValue") = -1 * OpeningBalance
                tblTemp2.Rows.Add(dr)
            End If
            If PandLAcOpening <> 0 Then
                Dim dr As DataRow = tblTemp2.NewRow
                dr("MainHead") = "Profit & Loss A/c Opening"
                dr("MainHeadValue") = PandLAcOpening
                tblTemp2.Rows.Add(dr)
            End If

            If PandLAcCurrent <> 0 Then
                Dim dr As DataRow = tblTemp2.NewRow
                dr("MainHead") = "Profit & Loss Current"
                dr("MainHeadValue") = PandLAcCurrent
                tblTemp2.Rows.Add(dr)
            End If

            ' The combined table has the same first five columns as the side tables, followed by
            ' four assets-side columns ending in 2.
            col = New DataColumn
            With col
                .DataType = System.Type.GetType("System.Int32")
                .ColumnName = "sl"
                .AutoIncrement = True
                .AutoIncrementSeed = 1
                .AutoIncrementStep = 1
            End With
            tblCombined.Columns.Add(col)
            col = New DataColumn
            With col
                .DataType = System.Type.GetType("System.String")
                .ColumnName = "MainHead"
                .AllowDBNull = True
            End With
            tblCombined.Columns.Add(col)
            col = New DataColumn
            With col
                .DataType = System.Type.GetType("System.String")
                .ColumnName = "SubHead"
                .AllowDBNull = True
            End With
            tblCombined.Columns.Add(col)
            col = New DataColumn
            With col
                .DataType = System.Type.GetType("System.Decimal")
                .ColumnName = "SubHeadValue"
                .AllowDBNull = True
            End With
            tblCombined.Columns.Add(col)
            col = New DataColumn
            With col
                .DataType = System.Type.GetType("System.Decimal")
                .ColumnName = "MainHeadValue"
                .AllowDBNull = True
            End With
            tblCombined.Columns.Add(col)
            col = New DataColumn
            With col
                .DataType = System.Type.GetType("System.String")
                .ColumnName = "MainHead2"
                .AllowDBNull = True
            End With
            tblCombined.Columns.Add(col)
            col = New DataColumn
            With col
                .DataType = System.Type.GetType("System.String")
                .ColumnName = "SubHead2"
                .AllowDBNull = True
            End With
            tblCombined.Columns.Add(col)
            col = New DataColumn
            With col
                .DataType = System.Type.GetType("System.Decimal")
                .ColumnName = "SubHeadValue2"
                .AllowDBNull = True
            End With
            tblCombined.Columns.Add(col)
            col = New DataColumn
            With col
                .DataType = System.Type.GetType("System.Decimal")
                .ColumnName = "MainHeadValue2"
                .AllowDBNull = True
            End With
            tblCombined.Columns.Add(col)
            ' The combined table gets as many rows as the longer side, and tblTemp2 is used when
            ' both sides are the same length. The sl numbers are copied from that longer side.
            ' Cells on the shorter side stay DBNull past its last row.
            If tblTemp1.Rows.Count > tblTemp2.Rows.Count Then
                Dim drNew As DataRow
                For k As Integer = 0 To tblTemp1.Rows.Count - 1
                    drNew = tblCombined.NewRow
                    drNew("sl") = tblTemp1.Rows(k).Item(0)
                    tblCombined.Rows.Add(drNew)
                Next
            Else
                Dim drNew As DataRow
                For k As Integer = 0 To tblTemp2.Rows.Count - 1
                    drNew = tblCombined.NewRow
                    drNew("sl") = tblTemp2.Rows(k).Item(0)
                    tblCombined.Rows.Add(drNew)
                Next
            End If
            If tblTemp2.Rows.Count > 0 Then
                For i As Integer = 0 To tblTemp2.Rows.Count - 1
                    ' The values are copied by ordinal, so positions 1 to 4 must stay MainHead,
                    ' SubHead, SubHeadValue and MainHeadValue, in the order the columns were added
                    ' to tblTemp1. Reordering those columns would shift every value into the wrong
                    ' cell.
                    tblCombined.Rows(i).Item("MainHead") = tblTemp2.Rows(i).Item(1)
                    tblCombined.Rows(i).Item("SubHead") = tblTemp2.Rows(i).Item(2)
                    tblCombined.Rows(i).Item("SubHeadValue") = tblTemp2.Rows(i).Item(3)
                    tblCombined.Rows(i).Item("MainHeadValue") = tblTemp2.Rows(i).Item(4)
                Next
            End If
            If tblTemp1.Rows.Count > 0 Then
                For i As Integer = 0 To tblTemp1.Rows.Count - 1
                    ' The assets rows fill the columns ending in 2 at the same row index. This
                    ' makes row i show liabilities line i beside assets line i.
                    tblCombined.Rows(i).Item("MainHead2") = tblTemp1.Rows(i).Item(1)
                    tblCombined.Rows(i).Item("SubHead2") = tblTemp1.Rows(i).Item(2)
                    tblCombined.Rows(i).Item("SubHeadValue2") = tblTemp1.Rows(i).Item(3)
                    tblCombined.Rows(i).Item("MainHeadValue2") = tblTemp1.Rows(i).Item(4)
                Next
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
        ' Returned whether or not the Try block finished. After a caught error the table may be
        ' empty or only partly filled.
        Return tblCombined
    End Function

End Class
End Namespace
