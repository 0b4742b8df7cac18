' Builds a two-sided net profit statement for a date range from a gross profit table and ledger
' totals. MakeNetProfitReport reads the carried gross profit or loss from its input and pulls
' further totals from helper functions and two grouped per-account queries. It places each figure
' on the left (tmp1) or right (tmp2) side according to its sign, and derives the net result so
' both sides balance. It then merges the two sides row by row into one nine-column table. Each
' private helper here runs one SUM query through oSQL.Run.GetValue, turns an empty result into 0,
' and shows any exception through clsCommon.ShowError instead of rethrowing it.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.DataMaster.oSQL
Imports HisabSys.DataMaster.oConverter
Imports HisabSys.oLIB.Strings
Imports HisabSys.DataMaster.oNonQueryES
Imports HisabSys.oLIB.Dates
Imports HisabSys.DataMaster.oQResESbasic
Imports HisabSys.oLIB.Numbers
Imports HisabGST.HisabError

Namespace HisabGST
Partial Public Class oAccounts

#Region "NetProfitt"
    ''' <summary>
    ''' Returns columns sl, MainHead, SubHead, SubHeadValue and MainHeadValue for the left side,
    ''' plus the same four with suffix 2 for the right side. myGrossProfit must have MainHead and
    ''' MainHead2 columns or the Select filters throw. On any exception the error is shown and
    ''' whatever part of tblCombined exists is returned, which may have no columns or rows.
    ''' </summary>
    Public Function MakeNetProfitReport(myGrossProfit As DataTable, DtFrom As Date, DtTo As Date) As DataTable
        Dim tblCombined As New DataTable("tblCombined")
        Dim myColumn As DataColumn
        Try
            Dim GP_Credit As Decimal = 0
            ' If several input rows match, the loop keeps the last one's value, and no match
            ' leaves 0. The value is read by position 4, not by name, and Val turns empty or
            ' non-numeric text into 0.
            Dim QryStr As String = "MainHead='Gross Profit c/o'"
            Dim GpRows() As DataRow = myGrossProfit.Select(QryStr)

            For Each rowItm In GpRows
                GP_Credit = Val(rowItm(4).ToString)
            Next

            Dim GL_Debit As Decimal = 0
            ' Same lookup for the loss carried on the input's right-hand side, read by position 8.
            QryStr = "MainHead2='Gross Loss c/o'"
            GpRows = myGrossProfit.Select(QryStr)

            For Each rowItm In GpRows
                GL_Debit = Val(rowItm(8).ToString)
            Next
            Dim dtSubHeadInGross As New BindingSource
            Dim dtSubHeadInPurchase As New BindingSource
            Dim dtSubHeadINsale As New BindingSource
            Dim GrossProfitBF As Decimal = 0
            Dim GrossLossbf As Decimal = 0

            Dim InDirectExpense As Decimal = 0
            Dim InDirectIncome As Decimal = 0
            Dim RoundOff As Decimal = 0
            Dim GSTBLNC As Decimal = 0
            Dim netProfit As Decimal = 0
            ' tmp1 collects left-hand entries and tmp2, cloned from it, collects right-hand
            ' entries. Their auto-incrementing sl starts at 1, so it numbers each side's rows in
            ' insertion order.
            Dim tmp1 As New DataTable("tmp1")
            Dim tblIndirectExpense As New DataTable()
            Dim tblIndirectIncome As New DataTable()
            myColumn = New DataColumn
            With myColumn
                .DataType = Type.GetType("System.Int32")
                .ColumnName = "sl"
                .AutoIncrement = True
                .AutoIncrementSeed = 1
                .AutoIncrementStep = 1
            End With
            tmp1.Columns.Add(myColumn)
            myColumn = New DataColumn
            With myColumn
                .DataType = Type.GetType("System.String")
                .ColumnName = "MainHead"
                .AllowDBNull = True
            End With
            tmp1.Columns.Add(myColumn)
            myColumn = New DataColumn
            With myColumn
                .DataType = Type.GetType("System.String")
                .ColumnName = "SubHead"
                .AllowDBNull = True
            End With
            tmp1.Columns.Add(myColumn)

            myColumn = New DataColumn
            With myColumn
                .DataType = Type.GetType("System.Decimal")
                .ColumnName = "SubHeadValue"
                .AllowDBNull = True
            End With
            tmp1.Columns.Add(myColumn)

            myColumn = New DataColumn
            With myColumn
                .DataType = Type.GetType("System.Decimal")
                .ColumnName = "MainHeadValue"
                .AllowDBNull = True
            End With
            tmp1.Columns.Add(myColumn)

            Dim st As New DataSet
            st.Tables.Add(tmp1)

            '<<<<<<<<<<<<<<<<<<<<<<<<Second Table>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>

            Dim tmp2 As DataTable = tmp1.Clone()
            ' Clone keeps the name "tmp1", and a DataSet refuses two tables with the same name, so
            ' the rename must come before Tables.Add.
            tmp2.TableName = "tmp2"
            st.Tables.Add(tmp2)
            Dim bsmain As New BindingSource
            bsmain.DataSource = tmp1

            ' Only a positive carried profit is brought forward, so zero or a negative value adds
            ' no row.
            If GP_Credit > 0 Then
                Dim row1 As DataRow
                row1 = tmp2.NewRow()
                row1("MainHead") = "Gross Profit b/f"
                row1("MainHeadValue") = GP_Credit
                tmp2.Rows.Add(row1)
            End If
            InDirectIncome = InDirectIncomeAmount(DtFrom, DtTo)
            ' Any nonzero total gets a row, including a negative one, which then shows as a
            ' negative value on the right side.
            If InDirectIncome <> 0 Then
                Dim row3 As DataRow
                row3 = tmp2.NewRow()
                row3("MainHead") = "Indirect Income"
                row3("MainHeadValue") = InDirectIncome
                tmp2.Rows.Add(row3)
            End If

            ' Per-account breakdown of the same PrimaryLavelID 32 rows that InDirectIncomeAmount
            ' totals, negated the same way, so these sub-head values add up to the heading above.
            ' ToLongDateString followed by CDate drops any time part, so each BETWEEN bound is
            ' midnight of its day and both ends are inclusive.
            dtSubHeadINsale.DataSource = openQuery("SELECT DrAccNm as nm,SUM(-1 * amount) AS amount FROM AccountsLedger WHERE PrimaryLavelID=32 AND ( journal_dt BETWEEN " & (CDate(DtFrom.ToLongDateString)).ToSaveSql & " AND " & (CDate(DtTo.ToLongDateString)).ToSaveSql & ") GROUP BY DrAccNm", eConnString.BussinessOrData, -100)
            ' The BindingSource only wraps the query result, and reading DataSource back yields it
            ' as the DataTable.
            tblIndirectIncome = dtSubHeadINsale.DataSource
            If tblIndirectIncome.Rows.Count > 0 Then
                For index As Integer = 0 To (tblIndirectIncome.Rows.Count - 1)
                    Dim mainHeadName As String = ""
                    Dim MainHeadValue As Decimal = 0
                    mainHeadName = tblIndirectIncome.Rows(index)("nm").ToString
                    ' A NULL sum becomes 0 and the test below skips it, as it skips accounts whose
                    ' amounts cancel to 0. Sub-head rows are added after the heading row, so they
                    ' follow it in sl order.
                    MainHeadValue = IIf(IsDBNull(tblIndirectIncome.Rows(index)("amount")), 0, tblIndirectIncome.Rows(index)("amount"))
                    If MainHeadValue <> 0 Then
                        Dim row10 As DataRow
                        row10 = tmp2.NewRow()
                        row10("SubHead") = mainHeadName
                        row10("SubHeadValue") = MainHeadValue
                        tmp2.Rows.Add(row10)
                    End If

                Next
            End If
            Dim Rows() As DataRow
            ''####################__Below GrossLoss Postion is shifted left side___________######
            If GL_Debit > 0 Then
                ' '' IF GL_Debit HAS VALUE THEN GL_Debit HAS POSITIVE IS FOR GROSSLOSS B/F
                Dim row2 As DataRow
                ' Gross loss goes on the left side, opposite the gross profit row that sits on the
                ' right.
                row2 = tmp1.NewRow()
                row2("MainHead") = "Gross Loss b/f"
                row2("MainHeadValue") = GL_Debit
                tmp1.Rows.Add(row2)
            End If


            ' Sums PrimaryLavelID 34 with the sign as stored, and the grouped query below uses the
            ' same filter so its sub-heads match this heading.
            InDirectExpense = InDirectExpenceAmount(DtFrom, DtTo)
            If InDirectExpense <> 0 Then
                Dim row4 As DataRow
                row4 = tmp1.NewRow()
                row4("MainHead") = "Indirect Expense"
                row4("MainHeadValue") = InDirectExpense
                tmp1.Rows.Add(row4)

            End If

            ' Unlike the income breakdown, amounts are not negated here, matching
            ' InDirectExpenceAmount.
            dtSubHeadInPurchase.DataSource = openQuery("SELECT DrAccNm as nm,SUM(amount) AS amount FROM AccountsLedger WHERE PrimaryLavelID=34 AND ( journal_dt BETWEEN " & (CDate(DtFrom.ToLongDateString)).ToSaveSql & " AND " & (CDate(DtTo.ToLongDateString)).ToSaveSql & ") GROUP BY DrAccNm", eConnString.BussinessOrData, -100)
            tblIndirectExpense = dtSubHeadInPurchase.DataSource

            If tblIndirectExpense.Rows.Count > 0 Then
                For index As Integer = 0 To (tblIndirectExpense.Rows.Count - 1)
                    Dim mainHeadName As String = ""
                    Dim MainHeadValue As Decimal = 0
                    mainHeadName = tblIndirectExpense.Rows(index)("nm").ToString
                    MainHeadValue = IIf(IsDBNull(tblIndirectExpense.Rows(index)("amount")), 0, tblIndirectExpense.Rows(index)("amount"))
                    If MainHeadValue <> 0 Then
                        Dim row10 As DataRow
                        row10 = tmp1.NewRow()
                        row10("SubHead") = mainHeadName
                        row10("SubHeadValue") = MainHeadValue
                        tmp1.Rows.Add(row10)
                    End If

                Next
            End If

            Dim GSTDR As Decimal = 0

            QryStr = "MainHead='To GST'"
            Rows = myGrossProfit.Select(QryStr)

            For Each rowItm In Rows
                GSTDR = Val(rowItm(4).ToString)
            Next
            Dim GSTCR As Decimal = 0
            QryStr = "MainHead2='By GST'"
            Rows = myGrossProfit.Select(QryStr)

            For Each rowItm In Rows
                GSTCR = Val(rowItm(8).ToString)
            Next
            ' The sign chooses the side. A positive value goes left as it is, a negative one goes
            ' right with the sign flipped (for example -2.50 is shown as 2.50), and zero adds no
            ' row.
            RoundOff = RoundOffBal(DtFrom, DtTo)

            If RoundOff > 0 Then
                Dim row6 As DataRow
                row6 = tmp1.NewRow()
                row6("MainHead") = "Round Off"
                row6("MainHeadValue") = RoundOff
                tmp1.Rows.Add(row6)
            ElseIf RoundOff < 0 Then
                Dim row6 As DataRow
                row6 = tmp2.NewRow()
                row6("MainHead") = "Round Off"
                row6("MainHeadValue") = (-1) * RoundOff
                tmp2.Rows.Add(row6)
            End If
            ' Same placement for the GST balance. Positive goes left as payable, and negative goes
            ' right as receivable, so for example -50 becomes 50.
            GSTBLNC = GstPayableRecivable(DtFrom, DtTo)
            If GSTBLNC > 0 Then
                Dim row7 As DataRow
                row7 = tmp1.NewRow()
                row7("MainHead") = "GST Payable"
                row7("MainHeadValue") = GSTBLNC
                tmp1.Rows.Add(row7)
            ElseIf GSTBLNC < 0 Then
                Dim row8 As DataRow
                row8 = tmp2.NewRow()
                row8("MainHead") = "GST Recivable"
                row8("MainHeadValue") = (-1) * GSTBLNC
                tmp2.Rows.Add(row8)
            End If
            Dim grossValue As Decimal = 0
            ' A positive carried profit is used as is. Otherwise the carried loss is negated, and
            ' if both are 0 the gross value is 0.
            If GP_Credit > 0 Then
                grossValue = GP_Credit
            Else
                ''since Grosloss is now credit side , will always negetive that value
                grossValue = (-1) * GL_Debit
            End If
            ' Left-side items are subtracted and right-side income is added. For example, gross
            ' profit 1000, indirect income 200, indirect expense 500, round off 3 and GST balance
            ' -50 give 1000 + 200 - (500 + 3 - 50) = 747.
            netProfit = grossValue + InDirectIncome - (InDirectExpense + RoundOff + GSTBLNC)
            ' Zero counts as profit and still writes a row. In the example, the left side then
            ' totals 500 + 3 + 747 = 1250 and the right side 1000 + 200 + 50 = 1250, so the
            ' MainHeadValue columns balance. A loss is written as a positive amount on the right.
            If netProfit >= 0 Then
                Dim row11 As DataRow
                row11 = tmp1.NewRow()
                row11("MainHead") = "Net Profit c/o"
                row11("MainHeadValue") = netProfit
                tmp1.Rows.Add(row11)
            Else
                Dim row11 As DataRow
                row11 = tmp2.NewRow()
                row11("MainHead") = "Net Loss c/o"
                row11("MainHeadValue") = (-1) * (netProfit)
                tmp2.Rows.Add(row11)
            End If


            ' The combined table repeats tmp1's five columns, then adds the right side under names
            ' ending in 2. The fill loops below copy tmp1 and tmp2 by positions 1 to 4, so their
            ' column order must stay as built above.
            myColumn = New DataColumn
            With myColumn
                .DataType = Type.GetType("System.Int32")
                .ColumnName = "sl"
                .AutoIncrement = True
                .AutoIncrementSeed = 1
                .AutoIncrementStep = 1
            End With
            tblCombined.Columns.Add(myColumn)
            myColumn = New DataColumn
            With myColumn
                .DataType = Type.GetType("System.String")
                .ColumnName = "MainHead"
                .AllowDBNull = True
            End With
            tblCombined.Columns.Add(myColumn)
            myColumn = New DataColumn
            With myColumn
                .DataType = Type.GetType("System.String")
                .ColumnName = "SubHead"
                .AllowDBNull = True
            End With
            tblCombined.Columns.Add(myColumn)
            myColumn = New DataColumn
            With myColumn
                .DataType = Type.GetType("System.Decimal")
                .ColumnName = "SubHeadValue"
                .AllowDBNull = True
            End With
            tblCombined.Columns.Add(myColumn)
            myColumn = New DataColumn
            With myColumn
                .DataType = Type.GetType("System.Decimal")
                .ColumnName = "MainHeadValue"
                .AllowDBNull = True
            End With
            tblCombined.Columns.Add(myColumn)
            myColumn = New DataColumn
            With myColumn
                .DataType = Type.GetType("System.String")
                .ColumnName = "MainHead2"
                .AllowDBNull = True
            End With
            tblCombined.Columns.Add(myColumn)
            myColumn = New DataColumn
            With myColumn
                .DataType = Type.GetType("System.String")
                .ColumnName = "SubHead2"
                .AllowDBNull = True
            End With
            tblCombined.Columns.Add(myColumn)
            myColumn = New DataColumn
            With myColumn
                .DataType = Type.GetType("System.Decimal")
                .ColumnName = "SubHeadValue2"
                .AllowDBNull = True
            End With
            tblCombined.Columns.Add(myColumn)
            myColumn = New DataColumn
            With myColumn
                .DataType = Type.GetType("System.Decimal")
                .ColumnName = "MainHeadValue2"
                .AllowDBNull = True
            End With
            tblCombined.Columns.Add(myColumn)
            Dim EmptyRow As DataRow
            ' Creates one combined row per row of the longer side, using tmp2 when the counts are
            ' equal. sl is copied from that side, so it runs 1 to n. For example, 5 left rows and
            ' 3 right rows give 5 combined rows.
            If tmp1.Rows.Count > tmp2.Rows.Count Then
                For index As Integer = 0 To (tmp1.Rows.Count - 1)
                    EmptyRow = tblCombined.NewRow
                    EmptyRow("sl") = tmp1.Rows(index)(0)
                    tblCombined.Rows.Add(EmptyRow)
                Next
            Else
                For index As Integer = 0 To (tmp2.Rows.Count - 1)
                    EmptyRow = tblCombined.NewRow
                    EmptyRow("sl") = tmp2.Rows(index)(0)
                    tblCombined.Rows.Add(EmptyRow)
                Next
            End If


            ' Each side fills rows by matching index. The shorter side leaves its columns DBNull
            ' in the trailing rows, so in the example rows 4 and 5 carry no right-hand values.
            If tmp1.Rows.Count > 0 Then
                For index As Integer = 0 To (tmp1.Rows.Count - 1)
                    tblCombined.Rows(index)("MainHead") = tmp1.Rows(index)(1)
                    tblCombined.Rows(index)("SubHead") = tmp1.Rows(index)(2)
                    tblCombined.Rows(index)("SubHeadValue") = tmp1.Rows(index)(3)
                    tblCombined.Rows(index)("MainHeadValue") = tmp1.Rows(index)(4)
                Next
            End If

            If tmp2.Rows.Count > 0 Then
                For index As Integer = 0 To (tmp2.Rows.Count - 1)
                    tblCombined.Rows(index)("MainHead2") = tmp2.Rows(index)(1)
                    tblCombined.Rows(index)("SubHead2") = tmp2.Rows(index)(2)
                    tblCombined.Rows(index)("SubHeadValue2") = tmp2.Rows(index)(3)
                    tblCombined.Rows(index)("MainHeadValue2") = tmp2.Rows(index)(4)
                Next
            End If
        Catch ex As Exception
            ' The error is reported here and not rethrown, so the caller always gets a table back.
            clsCommon.ShowError(ex)
        End Try
        Return tblCombined
    End Function
    ''' <summary>
    ''' Values stock as average purchase rate times summed SignedSaleQty for ledger rows carrying
    ''' one fixed journalGUID. Because STOCK&gt;0 sits in the join condition, only items with
    ''' positive stock are counted. Items without a PurchaseRates row drop out of the inner join.
    ''' </summary>
    Private Function OpeningStock() As Decimal
        Dim Sodata As Object = 0
        Dim SOrate As Decimal = 0
        Try
            Dim bType As Integer = CInt(oOPTION1.BusinessType)
            Sodata = oSQL.Run.GetValue("select sum(AvgPurchaseRt*STOCK) from PurchaseRates join (select ItemID,SUM(SignedSaleQty) AS STOCK from ItemLedger WHERE journalGUID = 'bfa6b923-4e67-4b0c-9e3d-da592ddfca7d' GROUP BY ItemID)  ClosingLedger ON PurchaseRates.itemID=ClosingLedger.ItemID and STOCK>0", eConnString.BussinessOrData)

            ' A Nothing result leaves 0, and a result whose text is empty, as DBNull's is, also
            ' gives 0. Otherwise CDec converts the value, and a non-numeric value throws into the
            ' Catch, which also returns 0.
            If Not Sodata Is Nothing Then
                If Sodata.ToString.Length > 0 Then
                    SOrate = CDec(Sodata)
                Else
                    SOrate = 0
                End If
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
        Return SOrate
    End Function
    ''' <summary>
    ''' Uses the same valuation as OpeningStock, but over every ItemLedger row dated strictly before
    ''' fromDt with no lower bound, so movements on fromDt itself are excluded.
    ''' </summary>
    Private Function PreviousStock(fromDt As Date) As Decimal
        Dim Sodata As Object = 0
        Dim SOrate As Decimal = 0
        Try
            Sodata = oSQL.Run.GetValue("select sum(AvgPurchaseRt*STOCK) from PurchaseRates join (select ItemID,SUM(SignedSaleQty) AS STOCK from ItemLedger WHERE journal_dt<" & (CDate(fromDt.ToLongDateString)).ToSaveSql & " GROUP BY ItemID)  ClosingLedger ON PurchaseRates.itemID=ClosingLedger.ItemID and STOCK>0", eConnString.BussinessOrData)

            If Not Sodata Is Nothing Then
                If Sodata.ToString.Length > 0 Then
                    SOrate = CDec(Sodata)
                Else
                    SOrate = 0
                End If
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
        Return SOrate
    End Function
    ''' <summary>
    ''' Sums PrimaryLavelID 30 over the inclusive date range with the sign as stored.
    ''' </summary>
    Private Function PurchaseAmount(fromDt As Date, toDate As Date) As Decimal
        Dim PurchaseAmt As Decimal = 0
        Try
            Dim rwSqRlts As Object
            rwSqRlts = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 30 AND ( journal_dt BETWEEN " & (CDate(fromDt.ToLongDateString)).ToSaveSql & " AND " & (CDate(toDate.ToLongDateString)).ToSaveSql & ")", eConnString.BussinessOrData)
            If Not rwSqRlts Is Nothing Then
                If rwSqRlts.ToString.Length > 0 Then
                    PurchaseAmt = CDec(rwSqRlts)
                Else
                    PurchaseAmt = 0
                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

        Return PurchaseAmt
    End Function
    ''' <summary>
    ''' Sums PrimaryLavelID 20, but only entries posted from the Purchase, PurchaseReturn or
    ''' ServiceInward screens, so other entries at that level are not counted.
    ''' </summary>
    Private Function InputGSTAmount(fromDt As Date, toDate As Date) As Decimal
        Dim PurchaseAmt As Decimal = 0
        Try
            Dim rwSqRlts As Object
            rwSqRlts = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 20 AND ( journal_dt BETWEEN " & (CDate(fromDt.ToLongDateString)).ToSaveSql & " AND " & (CDate(toDate.ToLongDateString)).ToSaveSql & ") AND (entryScreen='Purchase' OR entryScreen='PurchaseReturn'  OR  entryScreen='ServiceInward')", eConnString.BussinessOrData)
            If Not rwSqRlts Is Nothing Then
                If rwSqRlts.ToString.Length > 0 Then
                    PurchaseAmt = CDec(rwSqRlts)
                Else
                    PurchaseAmt = 0
                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

        Return PurchaseAmt
    End Function
    ''' <summary>
    ''' Sums PrimaryLavelID 42 over the inclusive date range with the sign as stored.
    ''' </summary>
    Private Function Transportation(fromDt As Date, toDate As Date) As Decimal
        Dim PurchaseAmt As Decimal = 0
        Try
            Dim rwSqRlts As Object
            rwSqRlts = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 42 AND ( journal_dt BETWEEN " & (CDate(fromDt.ToLongDateString)).ToSaveSql & " AND " & (CDate(toDate.ToLongDateString)).ToSaveSql & ")", eConnString.BussinessOrData)
            If Not rwSqRlts Is Nothing Then
                If rwSqRlts.ToString.Length > 0 Then
                    PurchaseAmt = CDec(rwSqRlts)
                Else
                    PurchaseAmt = 0
                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

        Return PurchaseAmt
    End Function
    ''' <summary>
    ''' Sums PrimaryLavelID 33 over the inclusive date range with the sign as stored.
    ''' </summary>
    Private Function DirectExpence(fromDt As Date, toDate As Date) As Decimal
        Dim amount As Decimal = 0
        Try
            Dim rwSqRlts As Object
            rwSqRlts = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 33 AND ( journal_dt BETWEEN " & (CDate(fromDt.ToLongDateString)).ToSaveSql & " AND " & (CDate(toDate.ToLongDateString)).ToSaveSql & ")", eConnString.BussinessOrData)
            If Not rwSqRlts Is Nothing Then
                If rwSqRlts.ToString.Length > 0 Then
                    amount = CDec(rwSqRlts)
                Else
                    amount = 0
                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

        Return amount
    End Function
    ''' <summary>
    ''' Sums PrimaryLavelID 34 with the sign as stored. MakeNetProfitReport puts this total on the
    ''' left side and subtracts it from the net result.
    ''' </summary>
    Private Function InDirectExpenceAmount(fromDt As Date, toDate As Date) As Decimal
        Dim amount As Decimal = 0
        Try
            Dim rwSqRlts As Object
            rwSqRlts = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 34 AND ( journal_dt BETWEEN " & (CDate(fromDt.ToLongDateString)).ToSaveSql & " AND " & (CDate(toDate.ToLongDateString)).ToSaveSql & ")", eConnString.BussinessOrData)
            If Not rwSqRlts Is Nothing Then
                If rwSqRlts.ToString.Length > 0 Then
                    amount = CDec(rwSqRlts)
                Else
                    amount = 0
                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

        Return amount
    End Function
    ''' <summary>
    ''' Sums negated amounts for one fixed DrAccGUID within the range, so stored amounts -300 and
    ''' 120 give 180.
    ''' </summary>
    Private Function GSTPayable(fromDt As Date, toDate As Date) As Decimal
        Dim amount As Decimal = 0
        Try
            Dim rwSqRlts As Object
            rwSqRlts = oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE DrAccGUID='39C760AE-0C46-C7B3-4F28-BDC5864D87C7' AND ( journal_dt BETWEEN " & (CDate(fromDt.ToLongDateString)).ToSaveSql & " AND " & (CDate(toDate.ToLongDateString)).ToSaveSql & ")", eConnString.BussinessOrData)
            If Not rwSqRlts Is Nothing Then
                If rwSqRlts.ToString.Length > 0 Then
                    amount = CDec(rwSqRlts)
                Else
                    amount = 0
                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

        Return amount
    End Function
    ''' <summary>
    ''' Negating inside SUM flips the stored sign, so rows of -300 and -200 give 500.
    ''' MakeNetProfitReport adds this to the net result and places it on the right.
    ''' </summary>
    Private Function InDirectIncomeAmount(fromDt As Date, toDate As Date) As Decimal
        Dim amount As Decimal = 0
        Try
            Dim rwSqRlts As Object
            rwSqRlts = oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 32 AND ( journal_dt BETWEEN " & (CDate(fromDt.ToLongDateString)).ToSaveSql & " AND " & (CDate(toDate.ToLongDateString)).ToSaveSql & ")", eConnString.BussinessOrData)
            If Not rwSqRlts Is Nothing Then
                If rwSqRlts.ToString.Length > 0 Then
                    amount = CDec(rwSqRlts)
                Else
                    amount = 0
                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

        Return amount
    End Function
    ''' <summary>
    ''' Sums negated amounts for PrimaryLavelID 29, so stored amounts -1000 and 50 give 950.
    ''' </summary>
    Private Function SalesAmount(fromDt As Date, toDate As Date) As Decimal
        Dim SalesAMt As Decimal = 0
        Try
            Dim rwSqRlts As Object
            rwSqRlts = oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 29 AND ( journal_dt BETWEEN " & (CDate(fromDt.ToLongDateString)).ToSaveSql & " AND " & (CDate(toDate.ToLongDateString)).ToSaveSql & ")", eConnString.BussinessOrData)
            If Not rwSqRlts Is Nothing Then
                If rwSqRlts.ToString.Length > 0 Then
                    SalesAMt = CDec(rwSqRlts)
                Else
                    SalesAMt = 0
                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

        Return SalesAMt
    End Function
#End Region
End Class
End Namespace
