' Computes accounting totals for a date range and rebuilds the bill-wise due list of a single
' account. Each total function sums AccountsLedger.amount for one PrimaryLavelID group between two
' dates, inclusive at both ends. Income-side groups have their sign flipped so that credits come
' out positive. ClosingStock instead takes its value from the output parameters of a stored
' procedure. MakeBillWiseDue deletes an account's BillDueStatus rows and then re-inserts journal
' entries, newest first, until they cover the account's net balance. Every method reports
' exceptions through clsCommon.ShowError rather than rethrowing them, so callers get 0 or no
' change on failure.
Imports HisabGST.HisabError
Imports System.Data.SqlClient
Imports HisabSys
Imports HisabSys.DataMaster
Namespace HisabGST
Partial Public Class oAccounts

    ''' <summary>
    ''' Sums group 20 postings from the Sales, Purchase, SalesReturn and PurchaseReturn screens. The
    ''' SQL negates each amount, so rows of -180 and 50 give 130.
    ''' </summary>
    Private Function SalePurchaseGST(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim Ret As Decimal = 0
            ' Only the date part of each bound reaches the SQL, as a long date string passed
            ' through oLIB.Dates.ToSaveSql, and BETWEEN includes both the first and the last day.
            Dim aobjVal = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 20 AND ( journal_dt BETWEEN " & oLIB.Dates.ToSaveSql(fromDt.ToLongDateString()) & " AND " & oLIB.Dates.ToSaveSql(toDate.ToLongDateString()) & ") and (entryScreen='PurchaseReturn' or entryScreen='Sales' or entryScreen='Purchase' or entryScreen='SalesReturn')", HisabSys.eConnString.BussinessOrData)
            ' SUM over no rows is NULL. If that comes back as DBNull, its string is empty, so this
            ' check returns 0 instead of letting CDec throw on it.
            If aobjVal IsNot Nothing Then
                If aobjVal.ToString().Length > 0 Then Ret = CDec(aobjVal) Else Ret = 0
            End If

            Return Ret
        Catch ex As Exception
            ' After the error is shown, control falls off the end of the function, so the caller
            ' gets Decimal's default of 0, the same as for an empty period.
            clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Also reads group 20, but only the Sales, SalesReturn and ServiceOutward screens, so
    ''' purchases are left out. The negation is applied after the SUM instead of inside it: a sum of
    ''' -250 returns 250.
    ''' </summary>
    Private Function OutputGSTAmount(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim Ret As Decimal = 0
            Dim aobjVal = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 20 AND ( journal_dt BETWEEN " & oLIB.Dates.ToSaveSql(fromDt.ToLongDateString()) & " AND " & oLIB.Dates.ToSaveSql(toDate.ToLongDateString()) & ") AND (entryScreen='Sales' OR entryScreen='SalesReturn'  OR  entryScreen='ServiceOutward')", HisabSys.eConnString.BussinessOrData)
            If aobjVal IsNot Nothing Then
                ' The multiplication by -1 is late-bound on the Object returned by GetValue, and
                ' it runs only after the empty-string check has ruled out a NULL sum.
                If aobjVal.ToString().Length > 0 Then Ret = CDec(-1 * aobjVal) Else Ret = 0
            End If

            Return Ret
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Group 31 summed with its sign flipped. There is no entryScreen filter, so every posting
    ''' dated in the range counts, whatever screen created it.
    ''' </summary>
    Private Function DirectIncome(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim Ret As Decimal = 0
            Dim aobjVal = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 31 AND ( journal_dt BETWEEN " & oLIB.Dates.ToSaveSql(fromDt.ToLongDateString()) & " AND " & oLIB.Dates.ToSaveSql(toDate.ToLongDateString()) & ")", HisabSys.eConnString.BussinessOrData)
            If aobjVal IsNot Nothing Then
                If aobjVal.ToString().Length > 0 Then Ret = CDec(aobjVal) Else Ret = 0
            End If
            Return Ret
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Group 44, negated the same way as DirectIncome, so a credit total of -40 is reported as 40.
    ''' </summary>
    Private Function DiscountReceived(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim Ret As Decimal = 0
            Dim aobjVal = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 44 AND ( journal_dt BETWEEN " & oLIB.Dates.ToSaveSql(fromDt.ToLongDateString()) & " AND " & oLIB.Dates.ToSaveSql(toDate.ToLongDateString()) & ")", HisabSys.eConnString.BussinessOrData)
            If aobjVal IsNot Nothing Then
                If aobjVal.ToString().Length > 0 Then Ret = CDec(aobjVal) Else Ret = 0
            End If
            Return Ret
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Group 43, negated like the other income-side totals in this class.
    ''' </summary>
    Private Function OtherOperatingIncome(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim Ret As Decimal = 0
            Dim aobjVal = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 43 AND ( journal_dt BETWEEN " & oLIB.Dates.ToSaveSql(fromDt.ToLongDateString()) & " AND " & oLIB.Dates.ToSaveSql(toDate.ToLongDateString()) & ")", HisabSys.eConnString.BussinessOrData)
            If aobjVal IsNot Nothing Then
                If aobjVal.ToString().Length > 0 Then Ret = CDec(aobjVal) Else Ret = 0
            End If
            Return Ret
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Group 45 is summed without negation, keeping the ledger's own sign: rows of 30 and 45 give
    ''' 75.
    ''' </summary>
    Private Function DiscountAllowed(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim Ret As Decimal = 0
            Dim aobjVal = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 45 AND ( journal_dt BETWEEN " & oLIB.Dates.ToSaveSql(fromDt.ToLongDateString()) & " AND " & oLIB.Dates.ToSaveSql(toDate.ToLongDateString()) & ")", HisabSys.eConnString.BussinessOrData)
            If aobjVal IsNot Nothing Then
                If aobjVal.ToString().Length > 0 Then Ret = CDec(aobjVal) Else Ret = 0
            End If
            Return Ret
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Group 46, kept in ledger sign like DiscountAllowed.
    ''' </summary>
    Private Function OtherOperatingExpense(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim Ret As Decimal = 0
            Dim aobjVal = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 46 AND ( journal_dt BETWEEN " & oLIB.Dates.ToSaveSql(fromDt.ToLongDateString()) & " AND " & oLIB.Dates.ToSaveSql(toDate.ToLongDateString()) & ")", HisabSys.eConnString.BussinessOrData)
            If aobjVal IsNot Nothing Then
                If aobjVal.ToString().Length > 0 Then Ret = CDec(aobjVal) Else Ret = 0
            End If
            Return Ret
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds BillDueStatus for one account. It matches the account's net balance against its
    ''' most recent journal entries and marks the entry that crosses the balance with a part-paid
    ''' remainder.
    ''' </summary>
    Public Sub MakeBillWiseDue(ByVal myAccID As Integer)
        Try
            Dim BalAmount As Decimal = 0
            Dim dt As New DataTable
            Dim myhID As Integer = 0
            ' Existing due rows for the account are removed first, so each call starts from
            ' nothing. When the balance is 0, nothing is inserted afterwards and the account ends
            ' with no due rows.
            DataMaster.oSQL.Run.DeleteCommand("BillDueStatus", "DrAccID = " & myAccID.ToString(), HisabSys.eConnString.BussinessOrData)
            ' The sign of NetBalance chooses the branch. A positive balance walks debit-side
            ' entries (dr_side=1), a negative one walks credit-side entries (dr_side=0), and zero
            ' walks neither.
            BalAmount = DataMaster.oSQL.Run.GetValue("SELECT NetBalance FROM Accbal WHERE accID = " & myAccID.ToString())
            If BalAmount = 0 Then ' Do Nothing Because No Balance
            End If
            If BalAmount > 0 Then
                ' Entries are ordered newest first, so the outstanding balance is attributed to
                ' the latest bills. Older entries beyond the balance are treated as settled and
                ' get no row.
                dt = DataMaster.oSQL.openQuery("SELECT hID,DrAccID,dr_amt FROM journal WHERE DrAccID = " & myAccID.ToString() & " AND dr_side=1 AND is_memo=0 AND dr_amt<>0 order by journal_dt DESC", HisabSys.eConnString.BussinessOrData, -100)
                If dt.Rows.Count > 0 Then
                    Dim WantDelete As Decimal = 0
                    Dim DeletAmt As Decimal = 0
                    ' If the entries run out before the running total reaches the balance, every
                    ' entry is inserted with PartPaidAmt 0 and no row is adjusted.
                    For i As Integer = 0 To dt.Rows.Count - 1
                        WantDelete = dt.Rows(i)("dr_amt")
                        myhID = dt.Rows(i)("hID")
                        ' Copies the whole journal row into BillDueStatus. Remarks is always
                        ' 'BillDue' because both CASE arms give the same text, and PartPaidAmt
                        ' starts at 0.
                        oSQL.Run.NonQuery("INSERT INTO BillDueStatus (hID,DrAccID,CrAccID,journal_dt,voucher_id,dr_amt,dr_side,Remarks,PartPaidAmt) " & _
                "SELECT hID,DrAccID,CrAccID,journal_dt,voucher_id,dr_amt,dr_side," & _
                "CASE WHEN dbo.journal.is_memo = 0 THEN 'BillDue' ELSE 'BillDue' END AS BillDue," & _
                "0 as PartPaidAmt FROM journal WHERE journal.hID = " & myhID.ToString(), HisabSys.eConnString.BussinessOrData, -100)
                        ' The row is inserted before the running total is compared, so the entry
                        ' that reaches or passes the balance is itself included in the due list.
                        DeletAmt = DeletAmt + WantDelete
                        ' An exact match means every inserted entry is fully due and none needs a
                        ' part-paid amount.
                        If BalAmount = DeletAmt Then Exit For
                        ' Example: balance 500 with entries of 300 then 400 gives a total of 300,
                        ' which is below 500, and then 700. The 400 entry's row gets PartPaidAmt
                        ' 700 - 500 = 200.
                        If DeletAmt > BalAmount Then
                            Dim mAmt As Decimal = DeletAmt - BalAmount
                            Dim cB As New sUpdateSQL
                            cB.TABLEc = "BillDueStatus"
                            cB.SETc = oLIB.GetExpr("PartPaidAmt", mAmt.ToString(), HisabSys.eDataType.Numeric)
                            cB.WHEREc = "hID = " & myhID.ToString()
                            ' The update is keyed on hID alone, so it touches the row just
                            ' inserted for this journal entry.
                            oSQL.Run.UpdateCommand(cB.GetSql, HisabSys.eConnString.BussinessOrData)
                            Exit For
                        End If
                    Next
                End If
            End If
            If BalAmount < 0 Then
                ' Mirror of the positive branch for an account whose net balance is negative,
                ' walking credit-side entries newest first.
                dt = DataMaster.oSQL.openQuery("SELECT hID,DrAccID,dr_amt FROM journal WHERE DrAccID = " & myAccID.ToString() & " AND dr_side=0 AND is_memo=0 AND dr_amt<>0 order by journal_dt DESC", HisabSys.eConnString.BussinessOrData, -100)
                If dt.Rows.Count > 0 Then
                    Dim WantDelete As Decimal = 0
                    Dim WantDeleted As Decimal = 0
                    For i As Integer = 0 To dt.Rows.Count - 1
                        ' Each amount is negated so the running total moves down toward the
                        ' negative balance. For that reason the overshoot test below is BalAmount
                        ' > WantDeleted instead of the reverse.
                        WantDelete = dt.Rows(i)("dr_amt") * -1
                        myhID = dt.Rows(i)("hID")
                        oSQL.Run.NonQuery("INSERT INTO BillDueStatus (hID,DrAccID,CrAccID,journal_dt,voucher_id,dr_amt,dr_side,Remarks,PartPaidAmt) " & _
                "SELECT hID,DrAccID,CrAccID,journal_dt,voucher_id,dr_amt,dr_side," & _
                "CASE WHEN dbo.journal.is_memo = 0 THEN 'BillDue' ELSE 'BillDue' END AS BillDue," & _
                "0 as PartPaidAmt FROM journal WHERE journal.hID = " & myhID.ToString(), HisabSys.eConnString.BussinessOrData, -100)
                        WantDeleted = WantDeleted + WantDelete
                        If BalAmount = WantDeleted Then Exit For
                        ' Example: balance -500 with dr_amt 300 then 400 gives totals of -300 and
                        ' then -700. Since -500 > -700, the 400 entry's row gets PartPaidAmt -500
                        ' - (-700) = 200.
                        If BalAmount > WantDeleted Then
                            Dim mAmt As Decimal = BalAmount - WantDeleted
                            Dim cB As New sUpdateSQL
                            cB.TABLEc = "BillDueStatus"
                            cB.SETc = oLIB.GetExpr("PartPaidAmt", mAmt.ToString(), HisabSys.eDataType.Numeric)
                            cB.WHEREc = "hID = " & myhID.ToString()
                            oSQL.Run.UpdateCommand(cB.GetSql, HisabSys.eConnString.BussinessOrData)
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Group 2, summed in ledger sign with no negation.
    ''' </summary>
    Private Function Liabilities(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim Ret As Decimal = 0
            Dim aobjVal = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 2 AND ( journal_dt BETWEEN " & oLIB.Dates.ToSaveSql(fromDt.ToLongDateString()) & " AND " & oLIB.Dates.ToSaveSql(toDate.ToLongDateString()) & ")", HisabSys.eConnString.BussinessOrData)
            If aobjVal IsNot Nothing Then
                If aobjVal.ToString().Length > 0 Then Ret = CDec(aobjVal) Else Ret = 0
            End If
            Return Ret
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Group 3, summed in ledger sign.
    ''' </summary>
    Private Function Assets(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim Ret As Decimal = 0
            Dim aobjVal = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 3 AND ( journal_dt BETWEEN " & oLIB.Dates.ToSaveSql(fromDt.ToLongDateString()) & " AND " & oLIB.Dates.ToSaveSql(toDate.ToLongDateString()) & ")", HisabSys.eConnString.BussinessOrData)
            If aobjVal IsNot Nothing Then
                If aobjVal.ToString().Length > 0 Then Ret = CDec(aobjVal) Else Ret = 0
            End If
            Return Ret
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Group 10, summed in ledger sign.
    ''' </summary>
    Private Function FixedAssets(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim Ret As Decimal = 0
            Dim aobjVal = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 10 AND ( journal_dt BETWEEN " & oLIB.Dates.ToSaveSql(fromDt.ToLongDateString()) & " AND " & oLIB.Dates.ToSaveSql(toDate.ToLongDateString()) & ")", HisabSys.eConnString.BussinessOrData)
            If aobjVal IsNot Nothing Then
                If aobjVal.ToString().Length > 0 Then Ret = CDec(aobjVal) Else Ret = 0
            End If
            Return Ret
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Group 11, summed in ledger sign.
    ''' </summary>
    Private Function InvestmentsAmount(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim Ret As Decimal = 0
            Dim aobjVal = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 11 AND ( journal_dt BETWEEN " & oLIB.Dates.ToSaveSql(fromDt.ToLongDateString()) & " AND " & oLIB.Dates.ToSaveSql(toDate.ToLongDateString()) & ")", HisabSys.eConnString.BussinessOrData)
            If aobjVal IsNot Nothing Then
                If aobjVal.ToString().Length > 0 Then Ret = CDec(aobjVal) Else Ret = 0
            End If
            Return Ret
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Group 13, summed in ledger sign.
    ''' </summary>
    Private Function BranchDevision(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim Ret As Decimal = 0
            Dim aobjVal = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 13 AND ( journal_dt BETWEEN " & oLIB.Dates.ToSaveSql(fromDt.ToLongDateString()) & " AND " & oLIB.Dates.ToSaveSql(toDate.ToLongDateString()) & ")", HisabSys.eConnString.BussinessOrData)
            If aobjVal IsNot Nothing Then
                If aobjVal.ToString().Length > 0 Then Ret = CDec(aobjVal) Else Ret = 0
            End If
            Return Ret
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Group 12, summed in ledger sign.
    ''' </summary>
    Private Function CurrentAssets(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim Ret As Decimal = 0
            Dim aobjVal = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 12 AND ( journal_dt BETWEEN " & oLIB.Dates.ToSaveSql(fromDt.ToLongDateString()) & " AND " & oLIB.Dates.ToSaveSql(toDate.ToLongDateString()) & ")", HisabSys.eConnString.BussinessOrData)
            If aobjVal IsNot Nothing Then
                If aobjVal.ToString().Length > 0 Then Ret = CDec(aobjVal) Else Ret = 0
            End If
            Return Ret
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Gets the closing stock figure from usp_Opening_N_Closing_Stock instead of from
    ''' AccountsLedger, passing the two dates in and reading the results back from the parameter
    ''' list.
    ''' </summary>
    Private Function ClosingStock(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim Ret As Decimal
            ' Later lookups read positions 0, 2 and 6 of this list. Those positions depend on what
            ' MkParam3Collection places ahead of the four parameters added below, so the order of
            ' the Add calls matters.
            Dim ParamCol As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            Dim DateFrom As SqlParameter = oSQL.Paramertic.MkParam("@DateFrom", SqlDbType.Date, fromDt, ParameterDirection.Input)
            Dim DateTo As SqlParameter = oSQL.Paramertic.MkParam("@DateTo", SqlDbType.Date, toDate, ParameterDirection.Input)
            ' Opening and closing stock are output parameters, seeded with 0 and filled in by the
            ' procedure.
            Dim OpeningStock As SqlParameter = oSQL.Paramertic.MkParam("@OpeningStock", SqlDbType.Money, 0.0, ParameterDirection.Output)
            Dim ClosingStk As SqlParameter = oSQL.Paramertic.MkParam("@ClosingStock", SqlDbType.Money, 0.0, ParameterDirection.Output)
            ParamCol.Add(DateFrom)
            ParamCol.Add(DateTo)
            ParamCol.Add(OpeningStock)
            ParamCol.Add(ClosingStk)
            oSQL.Paramertic.RunStored("usp_Opening_N_Closing_Stock", HisabSys.eConnString.BussinessOrData, ParamCol, -100)
            ' A False status in the first list entry means the procedure reported a failure, whose
            ' text is taken from the entry at index 2.
            If CType(ParamCol(0).SqlValue, System.Data.SqlTypes.SqlBoolean) = System.Data.SqlTypes.SqlBoolean.False Then
                MessageBox.Show(ParamCol(2).Value.ToString())
                ' Exit Function returns Decimal's default of 0 after the message, so callers
                ' cannot tell a failure from a zero closing stock.
                Exit Function
            Else
                ' The entry at index 6 is read as the result and implicitly converted to Decimal.
                Ret = ParamCol(6).Value
                Return Ret
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Group 24, summed in ledger sign.
    ''' </summary>
    Private Function Deposits(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim Ret As Decimal = 0
            Dim aobjVal = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 24 AND ( journal_dt BETWEEN " & oLIB.Dates.ToSaveSql(fromDt.ToLongDateString()) & " AND " & oLIB.Dates.ToSaveSql(toDate.ToLongDateString()) & ")", HisabSys.eConnString.BussinessOrData)
            If aobjVal IsNot Nothing Then
                If aobjVal.ToString().Length > 0 Then Ret = CDec(aobjVal) Else Ret = 0
            End If
            Return Ret
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Group 25, summed in ledger sign.
    ''' </summary>
    Private Function Advancess(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim Ret As Decimal = 0
            Dim aobjVal = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 25 AND ( journal_dt BETWEEN " & oLIB.Dates.ToSaveSql(fromDt.ToLongDateString()) & " AND " & oLIB.Dates.ToSaveSql(toDate.ToLongDateString()) & ")", HisabSys.eConnString.BussinessOrData)
            If aobjVal IsNot Nothing Then
                If aobjVal.ToString().Length > 0 Then Ret = CDec(aobjVal) Else Ret = 0
            End If
            Return Ret
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Group 15, summed in ledger sign with the same NULL-to-0 handling as the other totals.
    ''' </summary>
    Private Function SuspenseAccount(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim Ret As Decimal = 0
            Dim aobjVal = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 15 AND ( journal_dt BETWEEN " & oLIB.Dates.ToSaveSql(fromDt.ToLongDateString()) & " AND " & oLIB.Dates.ToSaveSql(toDate.ToLongDateString()) & ")", HisabSys.eConnString.BussinessOrData)
            If aobjVal IsNot Nothing Then
                If aobjVal.ToString().Length > 0 Then Ret = CDec(aobjVal) Else Ret = 0
            End If
            Return Ret
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

End Class

End Namespace
