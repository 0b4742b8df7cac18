' Builds a two-sided statement for the range in dtFrom and dtTo and shows it in GridControl1.
' btnSearch_Click calls a set of private functions, each running one scalar SQL query against the
' ledger tables. It writes each nonzero total as a main-head row, with per-account sub-head rows,
' into either the left table dtb1 or the right table dtbRafAll. Gross and net results are derived
' from those locals and placed on whichever side keeps the figure positive. The two tables are
' then paired row by row into one combined table bound to the grid, which the print helpers
' preview or print.
#Region " Imports "
Imports HisabSys.oDateTime, HisabSys.BusinessData, HisabSys.DataMaster, HisabSys.ControlPanel

Imports DevExpress.LookAndFeel
Imports DevExpress.Utils, DevExpress.XtraEditors

Imports HisabSys
Imports DevExpress.XtraPrinting

Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Drawing
Imports System.Data
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports HisabSys.oLIB
Imports System.Diagnostics
Imports HisabGST.HisabError
#End Region

Namespace HisabGST
''' <summary>
''' Between searches the form keeps only the fields below; every figure is recomputed from the
''' database on each click of btnSearch.
''' </summary>
Public Class frmFinalReports
    Dim oACC1 As New oAccounts
    Dim obs As New BindingSource
    ''' <summary>
    ''' Each of these receives one sub-head query result, and btnSearch_Click then reads the
    ''' DataTable back out of its DataSource.
    ''' </summary>
    Dim obsDirectIncome As New BindingSource
    Dim obsDirectExpense As New BindingSource
    Dim obsInDirectIncome As New BindingSource
    Dim obsInDirectExpense As New BindingSource
    ''' <summary>
    ''' These hold the results of the most recent search; GrossProfit is negative for a loss, and
    ''' NetProfit is derived from it.
    ''' </summary>
    Dim GrossProfit As Decimal = 0
    Dim NetProfit As Decimal = 0
    ''' <summary>
    ''' Start resumes rather than restarts, and the watch is never reset, so Elapsed keeps growing
    ''' across successive searches.
    ''' </summary>
    Dim stopWatch As New Stopwatch

#Region " Print Grid "

    ''' <summary>
    ''' Previews whatever table btnSearch_Click last bound to the grid, so it is empty before the
    ''' first search.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Me.GridControl1.ShowRibbonPrintPreview()
    End Sub

    ''' <summary>
    ''' Opens a print preview of a grid.
    ''' </summary>
    Public Sub ShowGridPreview(ByVal grid As DevExpress.XtraGrid.GridControl)
        Try

            ' Checks that the printing library is loaded before calling into it; when it is
            ' missing, the user gets a message and no preview opens.
            If Not grid.IsPrintingAvailable Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If

            ' Opens the Preview window.
            grid.ShowPrintPreview()

        Catch ex As Exception : clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Prints a grid directly without user interaction.
    ''' </summary>

    Public Sub PrintGrid(ByVal grid As DevExpress.XtraGrid.GridControl)
        Try

            ' Uses the same guard as ShowGridPreview, so a missing library ends the call with a
            ' message instead of an exception.
            If Not grid.IsPrintingAvailable Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If

            ' Prints the grid.
            grid.Print()

        Catch ex As Exception : clsCommon.ShowError(ex)
        End Try
    End Sub

#End Region

    Private Sub frmFinalReports_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Defaults the range to the company's opening and closing dates, so a first search
            ' covers the whole period.
            dtFrom.Value = HisabSys.BusinessData.Options.Company.OpeningDt
            dtTo.Value = HisabSys.BusinessData.Options.Company.ClosingDt
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Try
            ' Timing covers the whole search, including every query below.
            stopWatch.Start()
            ' These locals shadow the same-named functions, which is why the calls below use Me.
            ' to reach the functions rather than the variables.
            Dim OpeningStock As Decimal = 0
            Dim PreviousStock As Decimal = 0
            Dim PurchaseAmount As Decimal = 0
            Dim Transportation As Decimal = 0
            Dim DirectExpence As Decimal = 0
            Dim SalesAmount As Decimal = 0
            Dim ClosingStock As Decimal = 0
            Dim DirectIncome As Decimal = 0
            Dim DiscountReceived As Decimal = 0
            Dim OtherOperatingIncome As Decimal = 0
            Dim OtherOperatingExpense As Decimal = 0
            Dim DiscountAllowed As Decimal = 0


            ' Each variable gets its own new DataTable; dtb2 to dtb5 are later replaced by query
            ' results.
            Dim dtb1, dtb2, dtb3, dtb4, dtb5 As New DataTable
            Dim col As DataColumn
            Dim dsReports As DataSet
            Dim dtbRafAll As DataTable
            Dim bsrptRaf As BindingSource
            Dim drGross As DataRow

            '----DataSet For Report
            dtb1 = New DataTable("tmp1")
            ' sl numbers rows from 1 in insertion order, and the combined table copies these
            ' numbers.
            col = New DataColumn
            With col
                .DataType = System.Type.GetType("System.Int32")
                .ColumnName = "sl"
                .AutoIncrement = True
                .AutoIncrementSeed = 1
                .AutoIncrementStep = 1
            End With
            dtb1.Columns.Add(col)

            ' A main-head row fills MainHead and MainHeadValue, while a sub-head row fills SubHead
            ' and SubHeadValue; the other pair stays null.
            col = New DataColumn
            With col
                .DataType = System.Type.GetType("System.String")
                .ColumnName = "MainHead"
                .AllowDBNull = True
            End With
            dtb1.Columns.Add(col)

            col = New DataColumn
            With col
                .DataType = System.Type.GetType("System.String")
                .ColumnName = "SubHead"
                .AllowDBNull = True
            End With
            dtb1.Columns.Add(col)

            col = New DataColumn
            With col
                .DataType = System.Type.GetType("System.Decimal")
                .ColumnName = "SubHeadValue"
                .AllowDBNull = True
            End With
            dtb1.Columns.Add(col)

            col = New DataColumn
            With col
                .DataType = System.Type.GetType("System.Decimal")
                .ColumnName = "MainHeadValue"
                .AllowDBNull = True
            End With
            dtb1.Columns.Add(col)

            dsReports = New DataSet
            dsReports.Tables.Add(dtb1)

            ' Clone copies the columns, including the sl auto-increment settings, but no rows, so
            ' the right side also numbers from 1.
            dtbRafAll = dtb1.Clone
            dtbRafAll.TableName = "tmp2"
            dsReports.Tables.Add(dtbRafAll)

            bsrptRaf = New BindingSource
            bsrptRaf.DataSource = dtb1


            ' Opening figure is the fixed opening journal total plus the net movement dated before
            ' dtFrom; for example, 1,000 plus 250 gives a 1,250 Opening Stock row.
            OpeningStock = Me.OpeningStock + Me.PreviousStock(dtFrom.Value)
            ' Each head is written only when nonzero, so the row count on each side varies with
            ' the data, and the pairing step at the end relies on those counts.
            If (OpeningStock <> 0) Then
                drGross = dtb1.NewRow
                drGross("MainHead") = "Opening Stock"
                drGross("MainHeadValue") = OpeningStock
                dtb1.Rows.Add(drGross)
            End If

            PurchaseAmount = Me.PurchaseAmount(dtFrom.Value, dtTo.Value)
            If (PurchaseAmount <> 0) Then
                drGross = dtb1.NewRow
                drGross("MainHead") = "Purchase Accounts"
                drGross("MainHeadValue") = PurchaseAmount
                dtb1.Rows.Add(drGross)
            End If

            Transportation = Me.Transportation(dtFrom.Value, dtTo.Value)
            If (Transportation <> 0) Then
                drGross = dtb1.NewRow
                drGross("MainHead") = "Transportation or Carriage"
                drGross("MainHeadValue") = Transportation
                dtb1.Rows.Add(drGross)
            End If

            OtherOperatingExpense = Me.OtherOperatingExpense(dtFrom.Value, dtTo.Value)
            If (OtherOperatingExpense <> 0) Then
                drGross = dtb1.NewRow
                drGross("MainHead") = "Other Operating Expenses"
                drGross("MainHeadValue") = OtherOperatingExpense
                dtb1.Rows.Add(drGross)
            End If

            DiscountAllowed = Me.DiscountAllowed(dtFrom.Value, dtTo.Value)
            If (DiscountAllowed <> 0) Then
                drGross = dtb1.NewRow
                drGross("MainHead") = "Discount Allowed"
                drGross("MainHeadValue") = DiscountAllowed
                dtb1.Rows.Add(drGross)
            End If

            DirectExpence = Me.DirectExpence(dtFrom.Value, dtTo.Value)
            If (DirectExpence <> 0) Then
                drGross = dtb1.NewRow
                drGross("MainHead") = "Direct Expense"
                drGross("MainHeadValue") = DirectExpence
                dtb1.Rows.Add(drGross)
            End If

            ' Lists each account under PrimaryLavelID 33 with its summed amount in range. This is
            ' the filter DirectExpence totals, so these rows break down the Direct Expense head
            ' added just above.
            obsDirectExpense.DataSource = oSQL.openQuery("SELECT DrAccNm as nm,SUM(amount) AS amount FROM AccountsLedger WHERE PrimaryLavelID=33 AND ( journal_dt BETWEEN " & (Dates.ToSaveSql(dtFrom.Value.ToLongDateString)) & " AND " & (Dates.ToSaveSql(dtTo.Value.ToLongDateString)) & ") GROUP BY DrAccNm", eConnString.BussinessOrData, -100)
            dtb2 = obsDirectExpense.DataSource
            Dim PurchaseInd As Integer
            If (dtb2.Rows.Count > 0) Then
                For PurchaseInd = 0 To dtb2.Rows.Count - 1
                    Dim PurchaseAcc As String = ""
                    Dim PurchaseAmt As Decimal = 0
                    PurchaseAcc = dtb2.Rows(PurchaseInd)("nm").ToString
                    ' A null sum becomes 0 and is then skipped by the test below, so an account
                    ' with no net amount adds no row.
                    PurchaseAmt = IIf(IsDBNull(dtb2.Rows(PurchaseInd)("amount")), 0, dtb2.Rows(PurchaseInd)("amount"))
                    If (PurchaseAmt <> 0) Then
                        drGross = dtb1.NewRow
                        drGross("SubHead") = PurchaseAcc
                        drGross("SubHeadValue") = PurchaseAmt
                        dtb1.Rows.Add(drGross)
                    End If
                Next
            End If

            ' Income heads go to dtbRafAll, the right side; the order of these blocks fixes their
            ' vertical order in the grid.
            SalesAmount = Me.SalesAmount(dtFrom.Value, dtTo.Value)
            If (SalesAmount <> 0) Then
                drGross = dtbRafAll.NewRow
                drGross("MainHead") = "Sales"
                drGross("MainHeadValue") = SalesAmount
                dtbRafAll.Rows.Add(drGross)
            End If

            DiscountReceived = Me.DiscountReceived(dtFrom.Value, dtTo.Value)
            If (DiscountReceived <> 0) Then
                drGross = dtbRafAll.NewRow
                drGross("MainHead") = "Discount Received"
                drGross("MainHeadValue") = DiscountReceived
                dtbRafAll.Rows.Add(drGross)
            End If

            OtherOperatingIncome = Me.OtherOperatingIncome(dtFrom.Value, dtTo.Value)
            If (OtherOperatingIncome <> 0) Then
                drGross = dtbRafAll.NewRow
                drGross("MainHead") = "Other Operating Income"
                drGross("MainHeadValue") = OtherOperatingIncome
                dtbRafAll.Rows.Add(drGross)
            End If

            DirectIncome = Me.DirectIncome(dtFrom.Value, dtTo.Value)
            If (DirectIncome <> 0) Then
                drGross = dtbRafAll.NewRow
                drGross("MainHead") = "Direct Income"
                drGross("MainHeadValue") = DirectIncome
                dtbRafAll.Rows.Add(drGross)
            End If


            ' Income-side sub-head queries negate the sum the same way DirectIncome does, so a
            ' ledger total of -800 is listed as 800 under the Direct Income head.
            obsDirectIncome.DataSource = oSQL.openQuery("SELECT DrAccNm as nm,SUM(-1 * amount) AS amount FROM AccountsLedger WHERE PrimaryLavelID=31 AND ( journal_dt BETWEEN " & (Dates.ToSaveSql(dtFrom.Value.ToLongDateString)) & " AND " & (Dates.ToSaveSql(dtTo.Value.ToLongDateString)) & ") GROUP BY DrAccNm", eConnString.BussinessOrData, -100)
            dtb3 = obsDirectIncome.DataSource
            Dim SalesInd As Integer
            If (dtb3.Rows.Count > 0) Then
                For SalesInd = 0 To dtb3.Rows.Count - 1
                    Dim SaleAcc As String = ""
                    Dim Saleamount As Decimal = 0
                    SaleAcc = dtb3.Rows(SalesInd)("nm").ToString
                    Saleamount = IIf(IsDBNull(dtb3.Rows(SalesInd)("amount")), 0, dtb3.Rows(SalesInd)("amount"))
                    If (Saleamount <> 0) Then
                        drGross = dtbRafAll.NewRow
                        drGross("SubHead") = SaleAcc
                        drGross("SubHeadValue") = Saleamount
                        dtbRafAll.Rows.Add(drGross)
                    End If
                Next
            End If

            ' Closing stock is valued as of dtTo alone; see ClosingStock.
            ClosingStock = Me.ClosingStock(dtFrom.Value, dtTo.Value)
            If (ClosingStock <> 0) Then
                drGross = dtbRafAll.NewRow
                drGross("MainHead") = "Closing Stock"
                drGross("MainHeadValue") = ClosingStock
                dtbRafAll.Rows.Add(drGross)
            End If

            ' Worked example: sales 1,000 and closing stock 200 give Gross 1,200; opening 150 and
            ' purchases 600 give GrossExpence 750; GrossProfit is then 450.
            Dim Gross As Decimal = SalesAmount + DiscountReceived + OtherOperatingIncome + DirectIncome + ClosingStock
            Dim GrossExpence As Decimal = OpeningStock + PreviousStock + PurchaseAmount + Transportation + OtherOperatingExpense + DiscountAllowed + DirectExpence
            GrossProfit = Gross - GrossExpence

            ' A result of exactly zero is still written, as a profit row of 0.
            If (GrossProfit >= 0) Then
                drGross = dtb1.NewRow
                drGross("MainHead") = "Gross Profit c/o"
                drGross("MainHeadValue") = GrossProfit
                dtb1.Rows.Add(drGross)
            Else
                ' A loss moves to the right side as a positive figure, so a GrossProfit of -50
                ' becomes a Gross Loss row of 50.
                drGross = dtbRafAll.NewRow
                drGross("MainHead") = "Gross Loss c/o"
                drGross("MainHeadValue") = -1 * GrossProfit
                dtbRafAll.Rows.Add(drGross)
            End If

            ' Uses PrimaryLavelID 32, the same filter as the sub-head query that follows, so those
            ' accounts appear directly under this head.
            Dim InDirectIncomeAmount As Decimal = Me.InDirectIncomeAmount(dtFrom.Value, dtTo.Value)
            If (InDirectIncomeAmount <> 0) Then
                drGross = dtbRafAll.NewRow
                drGross("MainHead") = "Indirect Income"
                drGross("MainHeadValue") = InDirectIncomeAmount
                dtbRafAll.Rows.Add(drGross)
            End If

            obsInDirectIncome.DataSource = oSQL.openQuery("SELECT DrAccNm as nm,SUM(-1 * amount) AS amount FROM AccountsLedger WHERE PrimaryLavelID=32 AND ( journal_dt BETWEEN " & (Dates.ToSaveSql(dtFrom.Value.ToLongDateString)) & " AND " & (Dates.ToSaveSql(dtTo.Value.ToLongDateString)) & ") GROUP BY DrAccNm", eConnString.BussinessOrData, -100)
            dtb4 = obsInDirectIncome.DataSource
            Dim InDirectIncomeInd As Integer
            If (dtb4.Rows.Count > 0) Then
                For InDirectIncomeInd = 0 To dtb4.Rows.Count - 1
                    Dim InDirectIncomeAcc As String = ""
                    Dim InDirectIncome As Decimal = 0
                    InDirectIncomeAcc = dtb4.Rows(InDirectIncomeInd)("nm").ToString
                    InDirectIncome = IIf(IsDBNull(dtb4.Rows(InDirectIncomeInd)("amount")), 0, dtb4.Rows(InDirectIncomeInd)("amount"))
                    If (InDirectIncome <> 0) Then
                        drGross = dtbRafAll.NewRow
                        drGross("SubHead") = InDirectIncomeAcc
                        drGross("SubHeadValue") = InDirectIncome
                        dtbRafAll.Rows.Add(drGross)
                    End If
                Next
            End If

            ' Indirect expense uses PrimaryLavelID 34 and sits on the left side, below the gross
            ' result row.
            Dim IndirectExpenceAmount As Decimal = Me.InDirectExpenceAmount(dtFrom.Value, dtTo.Value)
            If (IndirectExpenceAmount <> 0) Then
                drGross = dtb1.NewRow
                drGross("MainHead") = "Indirect Expense"
                drGross("MainHeadValue") = IndirectExpenceAmount
                dtb1.Rows.Add(drGross)
            End If

            obsInDirectExpense.DataSource = oSQL.openQuery("SELECT DrAccNm as nm,SUM(amount) AS amount FROM AccountsLedger WHERE PrimaryLavelID=34 AND ( journal_dt BETWEEN " & (Dates.ToSaveSql(dtFrom.Value.ToLongDateString)) & " AND " & (Dates.ToSaveSql(dtTo.Value.ToLongDateString)) & ") GROUP BY DrAccNm", eConnString.BussinessOrData, -100)
            dtb5 = obsInDirectExpense.DataSource
            Dim InDirectExpenseInd As Integer
            If (dtb5.Rows.Count > 0) Then
                For InDirectExpenseInd = 0 To dtb5.Rows.Count - 1
                    Dim InDirectExpenseAcc As String = ""
                    Dim InDirectExpense As Decimal = 0
                    InDirectExpenseAcc = dtb5.Rows(InDirectExpenseInd)("nm").ToString
                    InDirectExpense = IIf(IsDBNull(dtb5.Rows(InDirectExpenseInd)("amount")), 0, dtb5.Rows(InDirectExpenseInd)("amount"))
                    If (InDirectExpense <> 0) Then
                        drGross = dtb1.NewRow
                        drGross("SubHead") = InDirectExpenseAcc
                        drGross("SubHeadValue") = InDirectExpense
                        dtb1.Rows.Add(drGross)
                    End If
                Next
            End If

            ' Example: 450 gross profit + 100 indirect income - 200 indirect expense = 350 net
            ' profit. With 700 of indirect expense, NetProfit is -150 and a 150 Net Loss row goes
            ' to the right side.
            NetProfit = GrossProfit + InDirectIncomeAmount - IndirectExpenceAmount
            If (NetProfit >= 0) Then
                drGross = dtb1.NewRow
                drGross("MainHead") = "Net Profit c/o"
                drGross("MainHeadValue") = NetProfit
                dtb1.Rows.Add(drGross)
            Else
                drGross = dtbRafAll.NewRow
                drGross("MainHead") = "Net Loss c/o"
                drGross("MainHeadValue") = -1 * NetProfit
                dtbRafAll.Rows.Add(drGross)
            End If

            ' The left side fills the first four value columns and the right side fills the
            ' columns suffixed 2, so each grid row shows one line from each side.
            Dim dtbCombined As New DataTable("tblCombined")
            col = New DataColumn
            With col
                .DataType = System.Type.GetType("System.Int32")
                .ColumnName = "sl"
                .AutoIncrement = True
                .AutoIncrementSeed = 1
                .AutoIncrementStep = 1
            End With
            dtbCombined.Columns.Add(col)

            col = New DataColumn
            With col
                .DataType = System.Type.GetType("System.String")
                .ColumnName = "MainHead"
                .AllowDBNull = True
            End With
            dtbCombined.Columns.Add(col)

            col = New DataColumn
            With col
                .DataType = System.Type.GetType("System.String")
                .ColumnName = "SubHead"
                .AllowDBNull = True
            End With
            dtbCombined.Columns.Add(col)

            col = New DataColumn
            With col
                .DataType = System.Type.GetType("System.Decimal")
                .ColumnName = "SubHeadValue"
                .AllowDBNull = True
            End With
            dtbCombined.Columns.Add(col)

            col = New DataColumn
            With col
                .DataType = System.Type.GetType("System.Decimal")
                .ColumnName = "MainHeadValue"
                .AllowDBNull = True
            End With
            dtbCombined.Columns.Add(col)

            col = New DataColumn
            With col
                .DataType = System.Type.GetType("System.String")
                .ColumnName = "MainHead2"
                .AllowDBNull = True
            End With
            dtbCombined.Columns.Add(col)

            col = New DataColumn
            With col
                .DataType = System.Type.GetType("System.String")
                .ColumnName = "SubHead2"
                .AllowDBNull = True
            End With
            dtbCombined.Columns.Add(col)

            col = New DataColumn
            With col
                .DataType = System.Type.GetType("System.Decimal")
                .ColumnName = "SubHeadValue2"
                .AllowDBNull = True
            End With
            dtbCombined.Columns.Add(col)

            col = New DataColumn
            With col
                .DataType = System.Type.GetType("System.Decimal")
                .ColumnName = "MainHeadValue2"
                .AllowDBNull = True
            End With
            dtbCombined.Columns.Add(col)

            Dim rowCombined As DataRow

            ' Creates as many rows as the longer side, taking sl from that side. For example, 7
            ' left rows and 5 right rows give 7 rows numbered from dtb1; on a tie the counts match
            ' either way.
            If dtb1.Rows.Count > dtbRafAll.Rows.Count Then
                For ind = 0 To dtb1.Rows.Count - 1
                    rowCombined = dtbCombined.NewRow()
                    rowCombined("sl") = dtb1.Rows(ind)(0)
                    dtbCombined.Rows.Add(rowCombined)
                Next
            Else
                For ind = 0 To dtbRafAll.Rows.Count - 1
                    rowCombined = dtbCombined.NewRow()
                    rowCombined("sl") = dtbRafAll.Rows(ind)(0)
                    dtbCombined.Rows.Add(rowCombined)
                Next
            End If

            ' Copies by position: source columns 1 to 4 are MainHead, SubHead, SubHeadValue and
            ' MainHeadValue in the schema built above, so reordering those columns would misplace
            ' values.
            If dtb1.Rows.Count > 0 Then
                For ind = 0 To dtb1.Rows.Count - 1
                    dtbCombined.Rows(ind).Item("MainHead") = dtb1.Rows(ind)(1)
                    dtbCombined.Rows(ind).Item("SubHead") = dtb1.Rows(ind)(2)
                    dtbCombined.Rows(ind).Item("SubHeadValue") = dtb1.Rows(ind)(3)
                    dtbCombined.Rows(ind).Item("MainHeadValue") = dtb1.Rows(ind)(4)

                Next

            End If

            ' Rows past the right side's count keep null right-hand columns, so the shorter side
            ' shows blank cells at the bottom.
            If dtbRafAll.Rows.Count > 0 Then
                For ind = 0 To dtbRafAll.Rows.Count - 1
                    dtbCombined.Rows(ind).Item("MainHead2") = dtbRafAll.Rows(ind)(1)
                    dtbCombined.Rows(ind).Item("SubHead2") = dtbRafAll.Rows(ind)(2)
                    dtbCombined.Rows(ind).Item("SubHeadValue2") = dtbRafAll.Rows(ind)(3)
                    dtbCombined.Rows(ind).Item("MainHeadValue2") = dtbRafAll.Rows(ind)(4)
                Next
            End If

            ' The grid shows only this combined table; the print helpers work from it too.
            Me.GridControl1.DataSource = dtbCombined
            Dim rpt1 As New oReports.WIN

            stopWatch.Stop()

        Catch ex As Exception
            ' Any failure that reaches here aborts the whole statement, and the grid keeps
            ' whatever it showed before.
            clsCommon.ShowError(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Sums the rows of one fixed journalGUID, reading a table chosen by oOPTION1.BusinessType.
    ''' Types 1 to 3 read ItemTran.gross_amt on the default connection, and type 9 reads TaxableAmt.
    ''' Type 5, or any other value, leaves val1 at 0, so the result is 0.
    ''' </summary>
    Private Function OpeningStock() As Decimal
        Dim res1 As Decimal = 0
        Dim val1 As Object = 0
        ' The queries run outside the Try, so a failing query propagates to btnSearch_Click's
        ' handler instead of being shown here.
        Select Case Convert.ToInt32(oOPTION1.BusinessType)
            Case 1, 2, 3 ''Import, MFG, Trading
                val1 = oSQL.Run.GetValue("SELECT SUM(gross_amt) FROM ItemTran WHERE journalGUID = 'bfa6b923-4e67-4b0c-9e3d-da592ddfca7d'")

            Case 5 ''Service

            Case 9 ''GST
                val1 = oSQL.Run.GetValue("SELECT SUM(TaxableAmt) FROM ItemLedgerForFinalReports WHERE journalGUID = 'bfa6b923-4e67-4b0c-9e3d-da592ddfca7d'", eConnString.BussinessOrData)
        End Select

        Try
            ' A SUM over no matching rows returns DBNull, whose ToString is empty, so that case
            ' yields 0; a Nothing result also leaves res1 at 0.
            If val1 IsNot Nothing Then
                If val1.ToString.Length > 0 Then
                    res1 = CDec(val1)
                Else
                    res1 = 0
                End If
            End If
            OpeningStock = res1

        Catch ex As Exception : clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Nets SignedTaxableAmt over every row dated strictly before fromDt, excluding the fixed
    ''' opening journal, which gives the movement carried into the range. Returns 0 after showing
    ''' any error.
    ''' </summary>
    Private Function PreviousStock(fromDt As Date) As Decimal
        Dim Previousa As Decimal = 0

        Try
            Dim res1 As Decimal = 0
            Dim val1 As Object = 0
            val1 = oSQL.Run.GetValue("SELECT SUM(SignedTaxableAmt) FROM ItemLedgerForFinalReports WHERE journalGUID <> 'bfa6b923-4e67-4b0c-9e3d-da592ddfca7d'" &
                                                                        " AND ItemLedgerForFinalReports.journal_dt < " & Dates.ToSaveSql(fromDt.ToLongDateString), eConnString.BussinessOrData)

            If val1 IsNot Nothing Then
                If val1.ToString.Length > 0 Then
                    res1 = CDec(val1)
                Else
                    res1 = 0
                End If
            End If
            Previousa = res1

        Catch ex As Exception : clsCommon.ShowError(ex)
        End Try

        Return Previousa
    End Function
    ''' <summary>
    ''' Sums AccountsLedger amounts with PrimaryLavelID 30 whose journal_dt falls within the BETWEEN
    ''' range, which includes both ends.
    ''' </summary>
    Private Function PurchaseAmount(fromDt As Date, toDate As Date) As Decimal
        Dim Purchase As Decimal = 0

        Try
            Dim res1 As Decimal = 0
            Dim val1 As Object = 0
            val1 = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 30 AND ( journal_dt BETWEEN " & (Dates.ToSaveSql(fromDt.ToLongDateString)) & " AND " & (Dates.ToSaveSql(toDate.ToLongDateString)) & ")", eConnString.BussinessOrData)

            If val1 IsNot Nothing Then
                If val1.ToString.Length > 0 Then
                    res1 = CDec(val1)
                Else
                    res1 = 0
                End If
            End If
            Purchase = res1

        Catch ex As Exception : clsCommon.ShowError(ex)
        End Try

        Return Purchase
    End Function
    ''' <summary>
    ''' Follows the same pattern with PrimaryLavelID 42. On an exception the error is shown and the
    ''' function returns 0, because its name is never assigned and a Decimal defaults to 0.
    ''' </summary>
    Private Function Transportation(fromDt As Date, toDate As Date) As Decimal
        Try
            Dim res1 As Decimal = 0
            Dim val1 As Object = 0
            val1 = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 42 AND ( journal_dt BETWEEN " & (Dates.ToSaveSql(fromDt.ToLongDateString)) & " AND " & (Dates.ToSaveSql(toDate.ToLongDateString)) & ")", eConnString.BussinessOrData)

            If val1 IsNot Nothing Then
                If val1.ToString.Length > 0 Then
                    res1 = CDec(val1)
                Else
                    res1 = 0
                End If
            End If
            Transportation = res1

        Catch ex As Exception : clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Totals PrimaryLavelID 33 with the same date filter as the Direct Expense sub-head list, so
    ''' this head matches the sum of the accounts listed under it.
    ''' </summary>
    Private Function DirectExpence(fromDt As Date, toDate As Date) As Decimal
        Try
            Dim res1 As Decimal = 0
            Dim val1 As Object = 0
            val1 = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 33 AND ( journal_dt BETWEEN " & (Dates.ToSaveSql(fromDt.ToLongDateString)) & " AND " & (Dates.ToSaveSql(toDate.ToLongDateString)) & ")", eConnString.BussinessOrData)

            If val1 IsNot Nothing Then
                If val1.ToString.Length > 0 Then
                    res1 = CDec(val1)
                Else
                    res1 = 0
                End If
            End If
            DirectExpence = res1

        Catch ex As Exception : clsCommon.ShowError(ex)
        End Try

    End Function
    ''' <summary>
    ''' Expense-side totals like this one keep the ledger sign, while the income-side totals negate
    ''' it.
    ''' </summary>
    Private Function InDirectExpenceAmount(fromDt As Date, toDate As Date) As Decimal
        Try
            Dim res1 As Decimal = 0
            Dim val1 As Object = 0
            val1 = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 34 AND ( journal_dt BETWEEN " & (Dates.ToSaveSql(fromDt.ToLongDateString)) & " AND " & (Dates.ToSaveSql(toDate.ToLongDateString)) & ")", eConnString.BussinessOrData)

            If val1 IsNot Nothing Then
                If val1.ToString.Length > 0 Then
                    res1 = CDec(val1)
                Else
                    res1 = 0
                End If
            End If
            InDirectExpenceAmount = res1

        Catch ex As Exception : clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Negates the summed PrimaryLavelID 32 amounts, so a ledger total of -300 returns 300.
    ''' </summary>
    Private Function InDirectIncomeAmount(fromDt As Date, toDate As Date) As Decimal
        Try
            Dim res1 As Decimal = 0
            Dim val1 As Object = 0
            val1 = oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 32 AND ( journal_dt BETWEEN " & (Dates.ToSaveSql(fromDt.ToLongDateString)) & " AND " & (Dates.ToSaveSql(toDate.ToLongDateString)) & ")", eConnString.BussinessOrData)

            If val1 IsNot Nothing Then
                If val1.ToString.Length > 0 Then
                    res1 = CDec(val1)
                Else
                    res1 = 0
                End If
            End If
            InDirectIncomeAmount = res1

        Catch ex As Exception : clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Sales total for PrimaryLavelID 29, negated in SQL so the right side shows it as a positive
    ''' figure.
    ''' </summary>
    Private Function SalesAmount(fromDt As Date, toDate As Date) As Decimal
        Try
            Dim res1 As Decimal = 0
            Dim val1 As Object = 0
            val1 = oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 29 AND ( journal_dt BETWEEN " & (Dates.ToSaveSql(fromDt.ToLongDateString)) & " AND " & (Dates.ToSaveSql(toDate.ToLongDateString)) & ")", eConnString.BussinessOrData)

            If val1 IsNot Nothing Then
                If val1.ToString.Length > 0 Then
                    res1 = CDec(val1)
                Else
                    res1 = 0
                End If
            End If
            SalesAmount = res1

        Catch ex As Exception : clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Ignores fromDt. It nets SignedSaleQty per item up to dtTo, keeps only items whose stock is
    ''' above zero, and multiplies each by its AvgPurchaseRt. For example, 10 units at 25 add 250,
    ''' while an item at -3 units adds nothing.
    ''' </summary>
    Private Function ClosingStock(fromDt As Date, toDate As Date) As Decimal
        Try
            Dim res1 As Decimal = 0
            Dim val1 As Object = 0
            val1 = oSQL.Run.GetValue("select sum(AvgPurchaseRt*STOCK) from PurchaseRates join (select ItemGUID,SUM(SignedSaleQty) AS STOCK" &
                                     " from ItemLedger WHERE journal_dt<=" & (Dates.ToSaveSql(toDate.ToLongDateString)) &
                                     " GROUP BY ItemGUID)  ClosingLedger ON PurchaseRates.itemGUID=ClosingLedger.ItemGUID and STOCK>0", eConnString.BussinessOrData)

            If val1 IsNot Nothing Then
                If val1.ToString.Length > 0 Then
                    res1 = CDec(val1)
                Else
                    res1 = 0
                End If
            End If
            ClosingStock = res1

        Catch ex As Exception : clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Negates the summed PrimaryLavelID 31 amounts, the same filter as the Direct Income sub-head
    ''' list.
    ''' </summary>
    Private Function DirectIncome(fromDt As Date, toDate As Date) As Decimal
        Try
            Dim res1 As Decimal = 0
            Dim val1 As Object = 0
            val1 = oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 31 AND ( journal_dt BETWEEN " & (Dates.ToSaveSql(fromDt.ToLongDateString)) & " AND " & (Dates.ToSaveSql(toDate.ToLongDateString)) & ")", eConnString.BussinessOrData)

            If val1 IsNot Nothing Then
                If val1.ToString.Length > 0 Then
                    res1 = CDec(val1)
                Else
                    res1 = 0
                End If
            End If
            DirectIncome = res1

        Catch ex As Exception : clsCommon.ShowError(ex)
        End Try

    End Function

    ''' <summary>
    ''' Negates PrimaryLavelID 44 amounts and returns through a local, still giving 0 when an error
    ''' is shown.
    ''' </summary>
    Private Function DiscountReceived(fromDt As Date, toDate As Date) As Decimal
        Dim Discount As Decimal = 0
        Try
            Dim res1 As Decimal = 0
            Dim val1 As Object = 0
            val1 = oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 44 AND ( journal_dt BETWEEN " & (Dates.ToSaveSql(fromDt.ToLongDateString)) & " AND " & (Dates.ToSaveSql(toDate.ToLongDateString)) & ")", eConnString.BussinessOrData)

            If val1 IsNot Nothing Then
                If val1.ToString.Length > 0 Then
                    res1 = CDec(val1)
                Else
                    res1 = 0
                End If
            End If
            Discount = res1

        Catch ex As Exception : clsCommon.ShowError(ex)
        End Try

        Return Discount

    End Function

    ''' <summary>
    ''' Negates PrimaryLavelID 43 amounts for the Other Operating Income head on the right side.
    ''' </summary>
    Private Function OtherOperatingIncome(fromDt As Date, toDate As Date) As Decimal
        Try
            Dim res1 As Decimal = 0
            Dim val1 As Object = 0
            val1 = oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 43 AND ( journal_dt BETWEEN " & (Dates.ToSaveSql(fromDt.ToLongDateString)) & " AND " & (Dates.ToSaveSql(toDate.ToLongDateString)) & ")", eConnString.BussinessOrData)

            If val1 IsNot Nothing Then
                If val1.ToString.Length > 0 Then
                    res1 = CDec(val1)
                Else
                    res1 = 0
                End If
            End If
            OtherOperatingIncome = res1

        Catch ex As Exception : clsCommon.ShowError(ex)
        End Try

    End Function


    ''' <summary>
    ''' Keeps the ledger sign of PrimaryLavelID 45 amounts for the Discount Allowed head on the left
    ''' side.
    ''' </summary>
    Private Function DiscountAllowed(fromDt As Date, toDate As Date) As Decimal
        Try
            Dim res1 As Decimal = 0
            Dim val1 As Object = 0
            val1 = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 45 AND ( journal_dt BETWEEN " & (Dates.ToSaveSql(fromDt.ToLongDateString)) & " AND " & (Dates.ToSaveSql(toDate.ToLongDateString)) & ")", eConnString.BussinessOrData)

            If val1 IsNot Nothing Then
                If val1.ToString.Length > 0 Then
                    res1 = CDec(val1)
                Else
                    res1 = 0
                End If
            End If
            DiscountAllowed = res1

        Catch ex As Exception : clsCommon.ShowError(ex)
        End Try
    End Function


    ''' <summary>
    ''' Keeps the ledger sign of PrimaryLavelID 46 amounts for the Other Operating Expenses head on
    ''' the left side.
    ''' </summary>
    Private Function OtherOperatingExpense(fromDt As Date, toDate As Date) As Decimal
        Try
            Dim res1 As Decimal = 0
            Dim val1 As Object = 0
            val1 = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 46 AND ( journal_dt BETWEEN " & (Dates.ToSaveSql(fromDt.ToLongDateString)) & " AND " & (Dates.ToSaveSql(toDate.ToLongDateString)) & ")", eConnString.BussinessOrData)

            If val1 IsNot Nothing Then
                If val1.ToString.Length > 0 Then
                    res1 = CDec(val1)
                Else
                    res1 = 0
                End If
            End If
            OtherOperatingExpense = res1

        Catch ex As Exception : clsCommon.ShowError(ex)
        End Try
    End Function


    ''' <summary>
    ''' Formats the accumulated stopWatch time as hours:minutes:seconds.hundredths; for example, 1 h
    ''' 2 min 3 s 456 ms shows as 01:02:03.46, since 45.6 rounds to 46.
    ''' </summary>
    Private Sub ShowStopWatch(ByVal stepinfo As String)
        Try

            Dim ts As TimeSpan
            Dim elapsedTime As String
            ts = stopWatch.Elapsed
            elapsedTime = String.Format("{0:00}:{1:00}:{2:00}.{3:00}", ts.Hours, ts.Minutes, ts.Seconds, ts.Milliseconds / 10)
            MessageBox.Show("Completed Successfully Step " + stepinfo + "  :: Exec Time " + elapsedTime)

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub


    Private Sub dtFrom_ValueChanged(sender As Object, e As EventArgs) Handles dtFrom.ValueChanged

    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click

    End Sub

    Private Sub dtTo_ValueChanged(sender As Object, e As EventArgs) Handles dtTo.ValueChanged

    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub
End Class
End Namespace
