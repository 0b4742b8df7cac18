' Computes period totals for balance-sheet ledger groups by summing the amount column of
' AccountsLedger between two dates, with one private Decimal function per total. Each function
' builds its own SQL text and runs it once through HisabSys.DataMaster.oSQL.Run.GetValue on the
' BussinessOrData connection. A missing or NULL sum becomes 0. The functions share no state and
' need no call order. They differ only in the row filter and in whether the stored sign is kept
' (MiscExpense to RoundOffBal) or negated (CapitalAccount to Supplier). DutiesTaxes adds a DrAccID
' filter, and GstPayableRecivable filters on DrAccID instead of the group ID.
Imports HisabGST.MainModule
Imports HisabGST.HisabError

Namespace HisabGST
Partial Public Class oAccounts

#Region " --------- Balance Sheet - Liabilities - Variables ------ "
    ''' <summary>
    ''' Total of postings in the SundryMiscExpense group between fromDt and toDate, in stored sign
    ''' with no reversal. The functions up to RoundOffBal follow the same pattern with a different
    ''' group ID.
    ''' </summary>
    Private Function MiscExpense(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            ' sTmp holds the result. It starts at zero, so the path where GetValue gives Nothing
            ' skips both assignments below and still returns 0.
            Dim sTmp As Decimal
            ' 0.0 is a Double literal, converted here to Decimal zero; it serves only as the
            ' default result.
            sTmp = 0.0
            Dim v As Object
            Dim sSQL As String

            ' ToLongDateString drops the time of day, so both bounds are whole dates. BETWEEN
            ' includes rows dated fromDt and rows dated toDate.
            sSQL = "SELECT SUM(amount) FROM AccountsLedger " & _
                        "WHERE PrimaryLavelID = " & oLedgerLevel.FiedlID.SundryMiscExpense & _
                        " AND ( journal_dt BETWEEN " + HisabSys.oLIB.Dates.ToSaveSql(fromDt.ToLongDateString) & _
                            " AND " & HisabSys.oLIB.Dates.ToSaveSql(toDate.ToLongDateString) & ")"

            ' The query yields a single scalar, the SUM, as an Object. Its runtime type depends on
            ' the data provider and the amount column, so it stays untyped until CDec.
            v = HisabSys.DataMaster.oSQL.Run.GetValue(sSQL, eConnString.BussinessOrData)
            ' If GetValue returns Nothing, neither inner branch runs and sTmp keeps its starting
            ' zero.
            If Not v Is Nothing Then
                ' SUM over no matching rows yields NULL. A value whose text form is empty is kept
                ' as zero, so a period with no postings returns 0 rather than failing in CDec.
                If v.ToString.Length > 0 Then
                    ' CDec accepts the numeric type the provider returned. A value it cannot
                    ' convert throws, and control passes to the Catch below.
                    sTmp = CDec(v)
                Else
                    ' This branch handles a DBNull sum, because DBNull.Value.ToString returns an
                    ' empty string. sTmp is already zero here, so the result matches the Nothing
                    ' path.
                    sTmp = 0.0
                End If
            End If

            ' Example: in-range postings of 300, 450 and -50 give 700. A posting dated one day
            ' after toDate is not counted.
            Return sTmp
        Catch ex As Exception
            ' On any failure the error is shown and the function ends without a Return, so it
            ' yields the Decimal default of 0. Callers cannot tell a failed query from an empty
            ' balance. The same holds for every function in this region.
            clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Total of SundryDebtors postings for the period, in stored sign.
    ''' </summary>
    Private Function SundryDebtors(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        ' The Try covers building the SQL as well as running it, so a failure inside ToSaveSql is
        ' also caught and ends in 0.
        Try
            Dim sTmp As Decimal
            sTmp = 0.0
            Dim v As Object
            Dim sSQL As String

            ' The + before ToSaveSql joins two strings, so it concatenates like &. It binds
            ' tighter than &, but with only strings involved the SQL text is the same. The group
            ' ID is written into the SQL as text, not passed as a parameter.
            sSQL = "SELECT SUM(amount) FROM AccountsLedger " & _
                        "WHERE PrimaryLavelID = " & oLedgerLevel.FiedlID.SundryDebtors & _
                        " AND ( journal_dt BETWEEN " + HisabSys.oLIB.Dates.ToSaveSql(fromDt.ToLongDateString) & _
                            " AND " & HisabSys.oLIB.Dates.ToSaveSql(toDate.ToLongDateString) & ")"

            v = HisabSys.DataMaster.oSQL.Run.GetValue(sSQL, eConnString.BussinessOrData)
            If Not v Is Nothing Then
                If v.ToString.Length > 0 Then
                    ' Example: debtor postings of 2500 and -700 in range give 1800. A negative net
                    ' total is returned as is; nothing clamps it.
                    sTmp = CDec(v)
                Else
                    sTmp = 0.0
                End If
            End If

            Return sTmp
        Catch ex As Exception
            ' Each failing call shows its own error. When several of these functions fail from one
            ' cause, one message appears per call.
            clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Total of Customers postings for the period, in stored sign.
    ''' </summary>
    Private Function Customers(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim sTmp As Decimal
            sTmp = 0.0
            Dim v As Object
            Dim sSQL As String

            ' Same query with the Customers group ID. Each row carries a single PrimaryLavelID, so
            ' a row counts toward at most one of the totals that filter on that column.
            sSQL = "SELECT SUM(amount) FROM AccountsLedger " & _
                        "WHERE PrimaryLavelID = " & oLedgerLevel.FiedlID.Customers & _
                        " AND ( journal_dt BETWEEN " + HisabSys.oLIB.Dates.ToSaveSql(fromDt.ToLongDateString) & _
                            " AND " & HisabSys.oLIB.Dates.ToSaveSql(toDate.ToLongDateString) & ")"

            v = HisabSys.DataMaster.oSQL.Run.GetValue(sSQL, eConnString.BussinessOrData)
            If Not v Is Nothing Then
                If v.ToString.Length > 0 Then
                    sTmp = CDec(v)
                Else
                    sTmp = 0.0
                End If
            End If

            ' A database sum that nets to zero and a period with no rows both return 0, so the
            ' caller cannot tell them apart.
            Return sTmp
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Total of Students postings for the period, in stored sign.
    ''' </summary>
    Private Function Students(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim sTmp As Decimal
            sTmp = 0.0
            Dim v As Object
            Dim sSQL As String

            ' Same query with the Students group ID. If fromDt is later than toDate, BETWEEN
            ' matches no rows, so the result is 0 rather than an error.
            sSQL = "SELECT SUM(amount) FROM AccountsLedger " & _
                        "WHERE PrimaryLavelID = " & oLedgerLevel.FiedlID.Students & _
                        " AND ( journal_dt BETWEEN " + HisabSys.oLIB.Dates.ToSaveSql(fromDt.ToLongDateString) & _
                            " AND " & HisabSys.oLIB.Dates.ToSaveSql(toDate.ToLongDateString) & ")"

            v = HisabSys.DataMaster.oSQL.Run.GetValue(sSQL, eConnString.BussinessOrData)
            If Not v Is Nothing Then
                If v.ToString.Length > 0 Then
                    sTmp = CDec(v)
                Else
                    sTmp = 0.0
                End If
            End If

            Return sTmp
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Total of Patients postings for the period, in stored sign.
    ''' </summary>
    Private Function Patients(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim sTmp As Decimal
            sTmp = 0.0
            Dim v As Object
            Dim sSQL As String

            ' Only the group ID differs from the Students query.
            sSQL = "SELECT SUM(amount) FROM AccountsLedger " & _
                        "WHERE PrimaryLavelID = " & oLedgerLevel.FiedlID.Patients & _
                        " AND ( journal_dt BETWEEN " + HisabSys.oLIB.Dates.ToSaveSql(fromDt.ToLongDateString) & _
                            " AND " & HisabSys.oLIB.Dates.ToSaveSql(toDate.ToLongDateString) & ")"

            v = HisabSys.DataMaster.oSQL.Run.GetValue(sSQL, eConnString.BussinessOrData)
            If Not v Is Nothing Then
                If v.ToString.Length > 0 Then
                    ' No rounding is applied here. The sum is returned with whatever scale the
                    ' provider gave it.
                    sTmp = CDec(v)
                Else
                    sTmp = 0.0
                End If
            End If

            Return sTmp
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Total of CashInHand postings for the period, in stored sign.
    ''' </summary>
    Private Function Cash(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim sTmp As Decimal
            sTmp = 0.0
            Dim v As Object
            Dim sSQL As String

            ' Cash keeps the stored sign, so postings net as stored. Example: 5000 and -3200 give
            ' 1800.
            sSQL = "SELECT SUM(amount) FROM AccountsLedger " & _
                        "WHERE PrimaryLavelID = " & oLedgerLevel.FiedlID.CashInHand & _
                        " AND ( journal_dt BETWEEN " + HisabSys.oLIB.Dates.ToSaveSql(fromDt.ToLongDateString) & _
                            " AND " & HisabSys.oLIB.Dates.ToSaveSql(toDate.ToLongDateString) & ")"

            v = HisabSys.DataMaster.oSQL.Run.GetValue(sSQL, eConnString.BussinessOrData)
            If Not v Is Nothing Then
                If v.ToString.Length > 0 Then
                    sTmp = CDec(v)
                Else
                    sTmp = 0.0
                End If
            End If

            ' The value is returned unreversed, unlike the liability totals further down. The same
            ' stored amount therefore comes back as X here but as -X from SundryCreditors.
            Return sTmp
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Total of BankWebAccounts postings for the period, in stored sign.
    ''' </summary>
    Private Function Bank(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim sTmp As Decimal
            sTmp = 0.0
            Dim v As Object
            Dim sSQL As String

            ' The BankOAccounts group is summed separately, with reversed sign, by BankODAccounts.
            ' Only BankWebAccounts rows are counted here.
            sSQL = "SELECT SUM(amount) FROM AccountsLedger " & _
                        "WHERE PrimaryLavelID = " & oLedgerLevel.FiedlID.BankWebAccounts & _
                        " AND ( journal_dt BETWEEN " + HisabSys.oLIB.Dates.ToSaveSql(fromDt.ToLongDateString) & _
                            " AND " & HisabSys.oLIB.Dates.ToSaveSql(toDate.ToLongDateString) & ")"

            v = HisabSys.DataMaster.oSQL.Run.GetValue(sSQL, eConnString.BussinessOrData)
            If Not v Is Nothing Then
                If v.ToString.Length > 0 Then
                    sTmp = CDec(v)
                Else
                    sTmp = 0.0
                End If
            End If

            ' Example: bank postings of 12000 and -4500 give 7500.
            Return sTmp
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Total of OpenBalance postings for the period, in stored sign. Only rows dated inside the
    ''' range are counted, like every other group here.
    ''' </summary>
    Private Function OpenBal(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim sTmp As Decimal
            sTmp = 0.0
            Dim v As Object
            Dim sSQL As String

            ' Example: an opening entry of 10000 dated on fromDt itself is counted, because
            ' BETWEEN includes its lower bound. The same entry dated one day earlier gives 0.
            sSQL = "SELECT SUM(amount) FROM AccountsLedger " & _
                        "WHERE PrimaryLavelID = " & oLedgerLevel.FiedlID.OpenBalance & _
                        " AND ( journal_dt BETWEEN " + HisabSys.oLIB.Dates.ToSaveSql(fromDt.ToLongDateString) & _
                            " AND " & HisabSys.oLIB.Dates.ToSaveSql(toDate.ToLongDateString) & ")"

            v = HisabSys.DataMaster.oSQL.Run.GetValue(sSQL, eConnString.BussinessOrData)
            If Not v Is Nothing Then
                If v.ToString.Length > 0 Then
                    sTmp = CDec(v)
                Else
                    sTmp = 0.0
                End If
            End If

            ' The result is in stored sign, like the other totals above CapitalAccount.
            Return sTmp
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Total of RoundedOffAccount postings for the period, in stored sign.
    ''' </summary>
    Private Function RoundOffBal(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim sTmp As Decimal
            sTmp = 0.0
            Dim v As Object
            Dim sSQL As String

            ' Example: round-off postings of 0.25, -0.40 and 0.10 sum to -0.05, returned in stored
            ' sign.
            sSQL = "SELECT SUM(amount) FROM AccountsLedger " & _
                        "WHERE PrimaryLavelID = " & oLedgerLevel.FiedlID.RoundedOffAccount & _
                        " AND ( journal_dt BETWEEN " + HisabSys.oLIB.Dates.ToSaveSql(fromDt.ToLongDateString) & _
                            " AND " & HisabSys.oLIB.Dates.ToSaveSql(toDate.ToLongDateString) & ")"

            v = HisabSys.DataMaster.oSQL.Run.GetValue(sSQL, eConnString.BussinessOrData)
            If Not v Is Nothing Then
                If v.ToString.Length > 0 Then
                    sTmp = CDec(v)
                Else
                    sTmp = 0.0
                End If
            End If

            Return sTmp
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Sign-reversed total of CApitalAccount postings for the period.
    ''' </summary>
    Private Function CapitalAccount(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim sTmp As Decimal
            sTmp = 0.0
            Dim v As Object
            Dim sSQL As String

            ' Liability side: stored amounts are negated before summing. Postings of -5000 and
            ' 1200 give 3800 here, where the unreversed functions above would give -3800. Every
            ' function from here to Supplier uses this reversal.
            sSQL = "SELECT SUM(-1 * amount) FROM AccountsLedger " & _
                        "WHERE PrimaryLavelID = " & oLedgerLevel.FiedlID.CApitalAccount & _
                        " AND ( journal_dt BETWEEN " + HisabSys.oLIB.Dates.ToSaveSql(fromDt.ToLongDateString) & _
                            " AND " & HisabSys.oLIB.Dates.ToSaveSql(toDate.ToLongDateString) & ")"

            ' Negating inside SUM does not change the empty case. With no matching rows, SUM still
            ' returns NULL, so the function still returns 0.
            v = HisabSys.DataMaster.oSQL.Run.GetValue(sSQL, eConnString.BussinessOrData)
            If Not v Is Nothing Then
                If v.ToString.Length > 0 Then
                    sTmp = CDec(v)
                Else
                    sTmp = 0.0
                End If
            End If

            Return sTmp
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Sign-reversed total of ReservesSurplus postings for the period.
    ''' </summary>
    Private Function ReserveSurplus(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim sTmp As Decimal
            sTmp = 0.0
            Dim v As Object
            Dim sSQL As String

            ' Same reversed query with the ReservesSurplus group ID. Example: stored -20000 and
            ' 3000 give 17000. A period whose net stored amount is positive comes back negative.
            sSQL = "SELECT SUM(-1 * amount) FROM AccountsLedger " & _
                        "WHERE PrimaryLavelID = " & oLedgerLevel.FiedlID.ReservesSurplus & _
                        " AND ( journal_dt BETWEEN " + HisabSys.oLIB.Dates.ToSaveSql(fromDt.ToLongDateString) & _
                            " AND " & HisabSys.oLIB.Dates.ToSaveSql(toDate.ToLongDateString) & ")"

            v = HisabSys.DataMaster.oSQL.Run.GetValue(sSQL, eConnString.BussinessOrData)
            If Not v Is Nothing Then
                If v.ToString.Length > 0 Then
                    sTmp = CDec(v)
                Else
                    sTmp = 0.0
                End If
            End If

            Return sTmp
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Sign-reversed total of Loans postings for the period.
    ''' </summary>
    Private Function Loans(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim sTmp As Decimal
            sTmp = 0.0
            Dim v As Object
            Dim sSQL As String

            ' Loans, SecuredLoans and UnSecuredLoans each filter on their own group ID. Rows in
            ' the SecuredLoans or UnSecuredLoans groups are therefore not part of this figure.
            sSQL = "SELECT SUM(-1 * amount) FROM AccountsLedger " & _
                        "WHERE PrimaryLavelID = " & oLedgerLevel.FiedlID.Loans & _
                        " AND ( journal_dt BETWEEN " + HisabSys.oLIB.Dates.ToSaveSql(fromDt.ToLongDateString) & _
                            " AND " & HisabSys.oLIB.Dates.ToSaveSql(toDate.ToLongDateString) & ")"

            v = HisabSys.DataMaster.oSQL.Run.GetValue(sSQL, eConnString.BussinessOrData)
            If Not v Is Nothing Then
                If v.ToString.Length > 0 Then
                    ' Example: stored -50000 and 10000 give 40000.
                    sTmp = CDec(v)
                Else
                    sTmp = 0.0
                End If
            End If

            Return sTmp
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Sign-reversed total of BankOAccounts postings for the period.
    ''' </summary>
    Private Function BankODAccounts(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim sTmp As Decimal
            sTmp = 0.0
            Dim v As Object
            Dim sSQL As String

            ' Only rows with the BankOAccounts group ID are summed, with reversed sign.
            ' BankWebAccounts rows are counted by Bank, not here.
            sSQL = "SELECT SUM(-1 * amount) FROM AccountsLedger " & _
                        "WHERE PrimaryLavelID = " & oLedgerLevel.FiedlID.BankOAccounts & _
                        " AND ( journal_dt BETWEEN " + HisabSys.oLIB.Dates.ToSaveSql(fromDt.ToLongDateString) & _
                            " AND " & HisabSys.oLIB.Dates.ToSaveSql(toDate.ToLongDateString) & ")"

            v = HisabSys.DataMaster.oSQL.Run.GetValue(sSQL, eConnString.BussinessOrData)
            If Not v Is Nothing Then
                If v.ToString.Length > 0 Then
                    ' Example: stored -8000 and 2500 give 5500.
                    sTmp = CDec(v)
                Else
                    sTmp = 0.0
                End If
            End If

            Return sTmp
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Sign-reversed total of SecuredLoans postings for the period.
    ''' </summary>
    Private Function SecuredLoans(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim sTmp As Decimal
            sTmp = 0.0
            Dim v As Object
            Dim sSQL As String

            ' Example: stored -30000 and -5000 give 35000.
            sSQL = "SELECT SUM(-1 * amount) FROM AccountsLedger " & _
                        "WHERE PrimaryLavelID = " & oLedgerLevel.FiedlID.SecuredLoans & _
                        " AND ( journal_dt BETWEEN " + HisabSys.oLIB.Dates.ToSaveSql(fromDt.ToLongDateString) & _
                            " AND " & HisabSys.oLIB.Dates.ToSaveSql(toDate.ToLongDateString) & ")"

            v = HisabSys.DataMaster.oSQL.Run.GetValue(sSQL, eConnString.BussinessOrData)
            If Not v Is Nothing Then
                If v.ToString.Length > 0 Then
                    sTmp = CDec(v)
                Else
                    sTmp = 0.0
                End If
            End If

            Return sTmp
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Sign-reversed total of UnSecuredLoans postings for the period.
    ''' </summary>
    Private Function UnSecuredLoans(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim sTmp As Decimal
            sTmp = 0.0
            Dim v As Object
            Dim sSQL As String

            ' Same shape as SecuredLoans with the UnSecuredLoans group ID. A single posting of
            ' 1500 in stored sign comes back as -1500.
            sSQL = "SELECT SUM(-1 * amount) FROM AccountsLedger " & _
                        "WHERE PrimaryLavelID = " & oLedgerLevel.FiedlID.UnSecuredLoans & _
                        " AND ( journal_dt BETWEEN " + HisabSys.oLIB.Dates.ToSaveSql(fromDt.ToLongDateString) & _
                            " AND " & HisabSys.oLIB.Dates.ToSaveSql(toDate.ToLongDateString) & ")"

            v = HisabSys.DataMaster.oSQL.Run.GetValue(sSQL, eConnString.BussinessOrData)
            If Not v Is Nothing Then
                If v.ToString.Length > 0 Then
                    sTmp = CDec(v)
                Else
                    sTmp = 0.0
                End If
            End If

            Return sTmp
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Sign-reversed total of CurrentLiabilities postings for the period.
    ''' </summary>
    Private Function CurrentLiabilities(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim sTmp As Decimal
            sTmp = 0.0
            Dim v As Object
            Dim sSQL As String

            ' Rows in the DutiesNdTaxes, Provisions, SundryCreditors and Suppliers groups carry
            ' their own group IDs. Each of those groups is summed by its own function, not here.
            sSQL = "SELECT SUM(-1 * amount) FROM AccountsLedger " & _
                        "WHERE PrimaryLavelID = " & oLedgerLevel.FiedlID.CurrentLiabilities & _
                        " AND ( journal_dt BETWEEN " + HisabSys.oLIB.Dates.ToSaveSql(fromDt.ToLongDateString) & _
                            " AND " & HisabSys.oLIB.Dates.ToSaveSql(toDate.ToLongDateString) & ")"

            v = HisabSys.DataMaster.oSQL.Run.GetValue(sSQL, eConnString.BussinessOrData)
            If Not v Is Nothing Then
                If v.ToString.Length > 0 Then
                    sTmp = CDec(v)
                Else
                    sTmp = 0.0
                End If
            End If

            Return sTmp
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Sign-reversed total for the DutiesNdTaxes group over the period, minus the rows excluded by
    ''' the DrAccID filter below.
    ''' </summary>
    Private Function DutiesTaxes(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim sTmp As Decimal
            sTmp = 0.0
            Dim v As Object
            Dim sSQL As String

            ' Unlike the other group totals, this one also filters on DrAccID. Rows in the
            ' DutiesNdTaxes group with that debit account are left out of the figure.
            sSQL = "SELECT SUM(-1 * amount) FROM AccountsLedger " & _
                        "WHERE PrimaryLavelID = " & oLedgerLevel.FiedlID.DutiesNdTaxes & _
                        " AND DrAccID <> 51" & _
                        " AND ( journal_dt BETWEEN " + HisabSys.oLIB.Dates.ToSaveSql(fromDt.ToLongDateString) & _
                            " AND " & HisabSys.oLIB.Dates.ToSaveSql(toDate.ToLongDateString) & ")"

            ' In SQL, a row whose DrAccID is NULL also fails the <> test, so it is left out along
            ' with the excluded account.
            v = HisabSys.DataMaster.oSQL.Run.GetValue(sSQL, eConnString.BussinessOrData)
            If Not v Is Nothing Then
                If v.ToString.Length > 0 Then
                    sTmp = CDec(v)
                Else
                    sTmp = 0.0
                End If
            End If

            ' Example: in-range DutiesNdTaxes rows stored as -900 and -300, plus a row of -400
            ' whose DrAccID is 51, give 1200. The third row is dropped by the filter.
            Return sTmp
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Sign-reversed total of postings whose debit account is GSTPayAble, over fromDt to toDate
    ''' inclusive.
    ''' </summary>
    Private Function GstPayableRecivable(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim sTmp As Decimal
            sTmp = 0.0
            Dim v As Object
            Dim sSQL As String

            ' This total selects rows by debit account, not by PrimaryLavelID, so it is not
            ' limited to one ledger group. The sign is reversed as on the rest of the liability
            ' side.
            sSQL = "SELECT SUM(-1 * amount) FROM AccountsLedger " & _
                        "WHERE DrAccID = " & AC_VAT & _
                        " AND ( journal_dt BETWEEN " + HisabSys.oLIB.Dates.ToSaveSql(fromDt.ToLongDateString) & _
                            " AND " & HisabSys.oLIB.Dates.ToSaveSql(toDate.ToLongDateString) & ")"

            ' PrimaryLavelID is not checked here. A row counted in this total can therefore also
            ' be counted by one of the group totals above.
            v = HisabSys.DataMaster.oSQL.Run.GetValue(sSQL, eConnString.BussinessOrData)
            If Not v Is Nothing Then
                If v.ToString.Length > 0 Then
                    sTmp = CDec(v)
                Else
                    sTmp = 0.0
                End If
            End If

            ' Example: rows whose DrAccID equals AC_VAT, stored as 1800 and -600, give -1200.
            Return sTmp
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Sign-reversed total of Provisions postings for the period.
    ''' </summary>
    Private Function Provisions(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim sTmp As Decimal
            sTmp = 0.0
            Dim v As Object
            Dim sSQL As String

            ' Example: a stored Provisions posting of -2400 gives 2400.
            sSQL = "SELECT SUM(-1 * amount) FROM AccountsLedger " & _
                        "WHERE PrimaryLavelID = " & oLedgerLevel.FiedlID.Provisions & _
                        " AND ( journal_dt BETWEEN " + HisabSys.oLIB.Dates.ToSaveSql(fromDt.ToLongDateString) & _
                            " AND " & HisabSys.oLIB.Dates.ToSaveSql(toDate.ToLongDateString) & ")"

            v = HisabSys.DataMaster.oSQL.Run.GetValue(sSQL, eConnString.BussinessOrData)
            If Not v Is Nothing Then
                If v.ToString.Length > 0 Then
                    sTmp = CDec(v)
                Else
                    sTmp = 0.0
                End If
            End If

            Return sTmp
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Sign-reversed total of SundryCreditors postings for the period.
    ''' </summary>
    Private Function SundryCreditors(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim sTmp As Decimal
            sTmp = 0.0
            Dim v As Object
            Dim sSQL As String

            ' Example: stored -15000 and 6000 give 9000.
            sSQL = "SELECT SUM(-1 * amount) FROM AccountsLedger " & _
                        "WHERE PrimaryLavelID = " & oLedgerLevel.FiedlID.SundryCreditors & _
                        " AND ( journal_dt BETWEEN " + HisabSys.oLIB.Dates.ToSaveSql(fromDt.ToLongDateString) & _
                            " AND " & HisabSys.oLIB.Dates.ToSaveSql(toDate.ToLongDateString) & ")"

            v = HisabSys.DataMaster.oSQL.Run.GetValue(sSQL, eConnString.BussinessOrData)
            If Not v Is Nothing Then
                If v.ToString.Length > 0 Then
                    sTmp = CDec(v)
                Else
                    sTmp = 0.0
                End If
            End If

            Return sTmp
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Sign-reversed total of Suppliers postings for the period.
    ''' </summary>
    Private Function Supplier(ByVal fromDt As Date, ByVal toDate As Date) As Decimal
        Try
            Dim sTmp As Decimal
            sTmp = 0.0
            Dim v As Object
            Dim sSQL As String

            ' Suppliers rows are kept apart from SundryCreditors by group ID, so a row counted in
            ' one of these totals is never counted in the other.
            sSQL = "SELECT SUM(-1 * amount) FROM AccountsLedger " & _
                        "WHERE PrimaryLavelID = " & oLedgerLevel.FiedlID.Suppliers & _
                        " AND ( journal_dt BETWEEN " + HisabSys.oLIB.Dates.ToSaveSql(fromDt.ToLongDateString) & _
                            " AND " & HisabSys.oLIB.Dates.ToSaveSql(toDate.ToLongDateString) & ")"

            v = HisabSys.DataMaster.oSQL.Run.GetValue(sSQL, eConnString.BussinessOrData)
            If Not v Is Nothing Then
                If v.ToString.Length > 0 Then
                    sTmp = CDec(v)
                Else
                    sTmp = 0.0
                End If
            End If

            Return sTmp
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

#End Region

End Class
End Namespace
