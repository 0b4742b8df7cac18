' Rebuilds the ManufacturingDetails data from manufacturing journal entries. After clearing that
' table, it walks each matching journal row in date and voucher order. For each one it loads three
' lists that share its journalGUID: ItemLedger rows with dr_side 0 as raw materials, ItemLedger
' rows with dr_side 1 as finished goods, and journal rows of type Journal with dr_side 1 as
' expenses. It lines them up by position, so row j carries the j-th entry of each list, with zeros
' and empty names padding the shorter lists. Each combined row goes to
' usp_AddManufacturingDetails, one call per row.
Imports HisabSys.oLIB
Imports HisabSys.DataMaster

Namespace HisabGST.oReportsMFG
Public Class CreateMFGdetails
    Public Sub createMFGjournal()
        Dim bsJournal As New BindingSource
        Dim bsRaw As New BindingSource
        Dim bsFG As New BindingSource
        Dim bsExpenses As New BindingSource
        Dim JournalGUID As String = ""
        Dim ExpenseJournalGUID As String = ""
        Dim RawMaterialName As String = ""
        Dim FGMaterialName As String = ""
        Dim ExpenseName As String = ""
        Dim MFGID As Integer = 0
        Dim Serial As Integer = 0
        Dim FGMaterialCode As Integer = 0
        Dim RawMaterialCode As Integer = 0
        Dim ExpenseID As Integer = 0
        Dim MFGDate As Date = Today
        Dim RawQty As Decimal = 0
        Dim RawRate As Decimal = 0
        Dim RawAmount As Decimal = 0
        Dim FGQty As Decimal = 0
        Dim FGRate As Decimal = 0
        Dim FGAmount As Decimal = 0
        Dim ExpenseAmount As Decimal = 0
        Dim mfgRemarks As String = ""


        ' Clears all earlier output first, so afterwards the table holds only the rows written by
        ' this run.
        HisabSys.DataMaster.oSQL.Run.NonQuery("delete from ManufacturingDetails", -100)


        ' Only rows with dr_side 0 whose screen and entry type are both Manufacturing are read,
        ' and the ordering makes them go out by date, then by voucher number.
        bsJournal.DataSource = HisabSys.DataMaster.oSQL.openQuery("select * from journal WHERE dr_side=0 AND entryScreen='Manufacturing' AND EntryType='Manufacturing' order by journal_dt, voucher_no", -100)

        If bsJournal.Count > 0 Then

            ' DataSource is typed Object, so Rows and the row reads below are late bound.
            For Each rowJournal As DataRow In bsJournal.DataSource.Rows
                JournalGUID = rowJournal("journalGUID").ToString
                ' Holds the same GUID as JournalGUID, and it is this variable that reaches the
                ' stored procedure as @journalGUID.
                ExpenseJournalGUID = rowJournal("journalGUID")
                MFGID = rowJournal("voucher_no")
                MFGDate = rowJournal("journal_dt")
                mfgRemarks = rowJournal("journal_remarks")
                bsRaw.DataSource = HisabSys.DataMaster.oSQL.openQuery("select ItemID,nm,totqty,UnitSymbol,billRate,NetAmt from ItemLedger WHERE dr_side = 0 and journalGUID = " & ToSave(JournalGUID), -100)
                bsFG.DataSource = HisabSys.DataMaster.oSQL.openQuery("select ItemID,nm,totqty,UnitSymbol,billRate,NetAmt from ItemLedger WHERE dr_side = 1 and journalGUID = " & ToSave(JournalGUID), -100)
                ' Expenses are journal rows of type Journal with dr_side 1 under the same GUID,
                ' joined to acclist to get the account name, and dr_amt gives the amount.
                bsExpenses.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT acclist.hID,acclist.nm,journal.dr_amt 
                                        FROM journal 
                                        inner join acclist on journal.DrAccID=acclist.hID
                                        WHERE EntryType='Journal' and dr_side=1 and journalGUID = " & ToSave(JournalGUID), -100)


                Dim MaxRow As Integer = 0
                ' MaxRow ends as the largest of the three counts minus one, so the loop below runs
                ' once per row of the longest list. Example: 3 raw, 1 finished and 2 expense rows
                ' give MaxRow 2 and three output rows; if all three lists are empty, MaxRow is -1
                ' and nothing is written for this journal.
                Dim arrRowCounts As Integer() = {bsRaw.Count, bsFG.Count, bsExpenses.Count}


                For i As Integer = 0 To UBound(arrRowCounts)
                    If arrRowCounts(i) > MaxRow Then
                        MaxRow = arrRowCounts(i)
                    End If
                Next
                MaxRow -= 1

                For j As Integer = 0 To MaxRow
                    ' Rows are paired only by position: raw row j, finished row j and expense row
                    ' j share one output row whether or not they relate to each other.
                    If j < bsRaw.Count Then
                        RawMaterialCode = bsRaw.DataSource.Rows(j).Item("ItemID")
                        RawMaterialName = bsRaw.DataSource.Rows(j).Item("nm").ToString
                        RawQty = bsRaw.DataSource.Rows(j).Item("totqty")
                        RawRate = bsRaw.DataSource.Rows(j).Item("billRate")
                        RawAmount = bsRaw.DataSource.Rows(j).Item("NetAmt")
                    Else
                        ' Past the end of the raw list, zero and empty values fill this row's raw
                        ' columns.
                        RawMaterialCode = 0
                        RawMaterialName = ""
                        RawQty = 0
                        RawRate = 0
                        RawAmount = 0
                    End If

                    If j < bsFG.Count Then
                        FGMaterialCode = bsFG.DataSource.Rows(j).Item("ItemID")
                        FGMaterialName = bsFG.DataSource.Rows(j).Item("nm").ToString
                        FGQty = bsFG.DataSource.Rows(j).Item("totqty")
                        FGRate = bsFG.DataSource.Rows(j).Item("billRate")
                        FGAmount = bsFG.DataSource.Rows(j).Item("NetAmt")
                    Else
                        FGMaterialCode = 0
                        FGMaterialName = ""
                        FGQty = 0
                        FGRate = 0
                        FGAmount = 0
                    End If

                    If j < bsExpenses.Count Then
                        ' hID and dr_amt go through ToString and are converted back to Integer and
                        ' Decimal on assignment, and the Decimal conversion follows the current
                        ' culture.
                        ExpenseID = bsExpenses.DataSource.Rows(j).Item("hID").ToString
                        ExpenseName = bsExpenses.DataSource.Rows(j).Item("nm").ToString
                        ExpenseAmount = bsExpenses.DataSource.Rows(j).Item("dr_amt").ToString
                    Else
                        ExpenseID = 0
                        ExpenseName = ""
                        ExpenseAmount = 0
                    End If

                    ' Numbers the rows of one journal from 1 upward, restarting for each journal.
                    Serial = j + 1

                    ' The Try covers one row only, so a failed call shows the error and the loop
                    ' goes on with the next row.
                    Try
                        ' The check after the call reads params(0) and params(2), so it depends on
                        ' what this call places at the start of the list, ahead of the parameters
                        ' added below.
                        Dim params As List(Of SqlClient.SqlParameter) = HisabSys.DataMaster.oSQL.Paramertic.MkParam3Collection(100)


                        Dim ParamJournalGUID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.NVarChar, ExpenseJournalGUID, ParameterDirection.Input)
                        Dim ParamMFGID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ProductionID", SqlDbType.Int, MFGID, ParameterDirection.Input)
                        ' The date is passed as text from ToLongDateString, so its wording follows
                        ' the current culture settings.
                        Dim ParamMFGDate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@PDate", SqlDbType.NVarChar, MFGDate.ToLongDateString, ParameterDirection.Input)
                        Dim ParamSerial As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@Serial", SqlDbType.Int, Serial, ParameterDirection.Input)
                        ' Parameter names are used exactly as spelled here, including
                        ' @RMatedialCode, and must agree with the stored procedure's parameter
                        ' names.
                        Dim ParamRawCode As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@RMatedialCode", SqlDbType.Int, RawMaterialCode, ParameterDirection.Input)
                        Dim ParamRawName As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@RMaterialName", SqlDbType.NVarChar, RawMaterialName, ParameterDirection.Input)
                        Dim ParamRawQty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@RQty", SqlDbType.Decimal, RawQty, ParameterDirection.Input)
                        Dim ParamRawRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@Rrate", SqlDbType.Decimal, RawRate, ParameterDirection.Input)
                        Dim ParamRawAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@RAmount", SqlDbType.Decimal, RawAmount, ParameterDirection.Input)
                        Dim ParamFGCode As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@FMaterialCode", SqlDbType.Int, FGMaterialCode, ParameterDirection.Input)
                        Dim ParamFGName As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@FMaterialName", SqlDbType.NVarChar, FGMaterialName, ParameterDirection.Input)
                        Dim ParamFGQty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@FQty", SqlDbType.Decimal, FGQty, ParameterDirection.Input)
                        Dim ParamFGRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@Frate", SqlDbType.Decimal, FGRate, ParameterDirection.Input)
                        Dim ParamFGAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@FAmount", SqlDbType.Decimal, FGAmount, ParameterDirection.Input)
                        Dim ParamExpenseID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ExpenseID", SqlDbType.Int, ExpenseID, ParameterDirection.Input)
                        Dim ParamExpenseName As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ExpenseName", SqlDbType.NVarChar, ExpenseName, ParameterDirection.Input)
                        Dim ParamExpenseAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ExpenseAmount", SqlDbType.Decimal, ExpenseAmount, ParameterDirection.Input)
                        Dim ParamRemarks As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.NVarChar, mfgRemarks, ParameterDirection.Input)

                        params.Add(ParamJournalGUID)
                        params.Add(ParamMFGID)
                        params.Add(ParamMFGDate)
                        params.Add(ParamSerial)
                        params.Add(ParamRawCode)
                        params.Add(ParamRawName)
                        params.Add(ParamRawQty)
                        params.Add(ParamRawRate)
                        params.Add(ParamRawAmt)
                        params.Add(ParamFGCode)
                        params.Add(ParamFGName)
                        params.Add(ParamFGQty)
                        params.Add(ParamFGRate)
                        params.Add(ParamFGAmt)
                        params.Add(ParamExpenseID)
                        params.Add(ParamExpenseName)
                        params.Add(ParamExpenseAmt)
                        params.Add(ParamRemarks)

                        'using stored procedure here
                        oSQL.Paramertic.RunStored("usp_AddManufacturingDetails", HisabSys.eConnString.BussinessOrData, params, -100)
                        ' A SqlBoolean False in the first parameter after the call shows the value
                        ' of the third parameter in a message box; otherwise the row passes
                        ' without notice.
                        If params(0).SqlValue = SqlTypes.SqlBoolean.False Then MessageBox.Show(params(2).Value.ToString)

                    Catch ex As Exception
                        HisabError.clsCommon.ShowError(ex)
                    End Try

                Next
            Next
            ' WHERE 1 = 0 returns no rows, so once every journal is processed this swaps the
            ' loaded journal table for an empty one.
            bsJournal.DataSource = HisabSys.DataMaster.oSQL.openQuery("select * from journal WHERE 1 = 0", -100)
        End If
    End Sub


End Class
End Namespace
