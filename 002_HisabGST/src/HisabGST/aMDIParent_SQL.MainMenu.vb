' Click handlers for the main MDI window's menu. Most of them create a form, show it modally,
' dispose it, and send any exception to MyError.ViewSingle. Some also force a garbage collection
' in Finally. The profit and loss and balance sheet handlers work differently: they get a period
' from ZENVAREX.DialogTo.Periodx, build DataTables through oACC1 in a fixed order (gross profit,
' then net profit, then balance sheet), and hand the results to oReports.WIN for display. Set
' Period reads the current period from oOPTION1 and writes the edited one back through
' SetMyPeriod.
Option Explicit On

Imports System.IO
Imports HisabSys
Imports HisabSys.BusinessData
Imports HisabSys.SystemData
Imports HisabGST.oReports
Imports Newtonsoft.Json


Namespace HisabGST
Partial Public Class aMDIParent_SQL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the role before anything is created. A user whose LocalUsrRole.EditOptions is False
    ''' sees a message and the handler returns, so no options form is built.
    ''' </summary>
    Private Sub GeneralOptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeneralOptionsToolStripMenuItem.Click
        If LocalUsrRole.EditOptions = False Then
            MessageBox.Show("You are not authorised to edit options")
            Exit Sub
        End If

        Try
            Dim frmEditOption As New frmGeneralOptions
            ' ShowDialog blocks until the options form closes. Dispose runs only if ShowDialog
            ' returns normally; if it throws, control goes straight to Catch and then Finally.
            frmEditOption.ShowDialog()
            frmEditOption.Dispose()
            frmEditOption = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        Finally
            ' Runs on every path out of the Try, including after a reported exception. This lets
            ' the closed dialog's memory be reclaimed right away.
            GC.Collect()
        End Try
    End Sub

    Private Sub DATABASEToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub DeleteCompanyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteCompanyToolStripMenuItem.Click
        ' Delegates the whole removal flow, including any prompts, to the shared company dialogs
        ' in SystemData. Nothing here catches errors or re-checks roles.
        SystemData.Company.Dialogs.Co_Remove()
    End Sub

    Private Sub aMDIParent_MAIN_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseHover
        Try
            ' Acts only when sender is a drop-down menu item. Because of the TypeOf check, the
            ' TryCast that follows always returns a non-null item.
            If TypeOf sender Is ToolStripDropDownItem Then
                Dim m As ToolStripDropDownItem = TryCast(sender, ToolStripDropDownItem)
                If m.HasDropDownItems Then
                    ' Opens the drop-down only if the item has children and the drop-down is
                    ' hidden. Repeated hovers therefore do not re-show a list that is already
                    ' open.
                    If Not m.DropDown.Visible Then
                        m.ShowDropDown()
                    End If
                End If
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub BackupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackupRestoreToolStripMenuItem.Click
        Try
            Dim frm As New frmBACKUP
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub JournalProperToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JournalProperToolStripMenuItem.Click
        Try

            Dim frm As New JournalEntry
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub OPbalToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpeningBalanceToolStripMenuItem.Click
        Try
            Dim frm As New OpenBal
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub PrivilegeManagerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrivilegeManagerToolStripMenuItem.Click
        Try
            Dim frm As New UserPrivilege
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub mnuListGrSubGr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListGrSubGrToolStripMenuItem.Click
        Try
            Dim frm As New ListGroup
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try

    End Sub

    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListMasterToolStripMenuItem.Click
        Try
            Dim frm As New ListMaster
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub SimpleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleInventoryUnitsToolStripMenuItem.Click
        Try
            Dim frm As New Units_Simple
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub CompoundToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompoundInventoryUnitsToolStripMenuItem.Click
        Try
            Dim frm As New Units_Compound
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub LedgerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LedgerToolStripMenuItem.Click

        Try
            Dim frm As New PrintLedger
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub ToolStripMenuItemSupplier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SuppliersToolStripMenuItem.Click
        Try
            Dim frm As New frmVendor
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub ToolStripMenuItemCustomer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CustomersToolStripMenuItem.Click
        Try
            Dim frm As New frmCustomer
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub menuItemLedger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItemLedgerToolStripMenuItem.Click

        Try
            ' The business type chooses the item ledger form. WholeSale and
            ' MedicalWholeSaleStockist get frmPrintItemLedgerFull; every other type gets
            ' frmPrintItemLedger. Or evaluates both comparisons, which only read oOPTION1.
            If ModuleMain1.oOPTION1.BusinessType = eBusinessTypes.WholeSale Or ModuleMain1.oOPTION1.BusinessType = eBusinessTypes.MedicalWholeSaleStockist Then
                Dim frm As New frmPrintItemLedgerFull
                frm.ShowDialog()
                frm.Dispose()
                frm = Nothing
            Else
                Dim frm As New frmPrintItemLedger
                frm.ShowDialog()
                frm.Dispose()
                frm = Nothing

            End If

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub ProfitLossToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProfitLossToolStripMenuItem.Click
        Dim FromDt, ToDt As DateTime
        Try
            ' FromDt and ToDt start at DateTime's default value, and the following calls use them
            ' exactly as this call leaves them. The dialog is opened with the OpenToClose span and
            ' NoRestrict.
            ZENVAREX.DialogTo.Periodx(FromDt, ToDt, ePeriodSpan.OpenToClose, eSpanRestrict.NoRestrict, True, True)
            Dim o As New oReports.WIN

            ' The gross profit table has to be built first, because the net profit report takes it
            ' as input and both tables go to Profit_Loss1 together.
            Dim dtGP As DataTable = oACC1.MakeGrossProfitReport(FromDt, ToDt)
            Dim dtNP As DataTable = oACC1.MakeNetProfitReport(dtGP, FromDt, ToDt)
            o.Profit_Loss1(dtGP, dtNP, FromDt, ToDt)
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try

    End Sub

    Private Sub BalanceSheetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BalanceSheetToolStripMenuItem.Click
        Dim FromDt, ToDt As DateTime
        Dim dtGp, dtNp As DataTable
        Dim NetProfit As Decimal
        Try
            ' Unlike profit and loss, this dialog uses RestrictBothDates. Only the chosen end date
            ' survives, because the next step replaces the start.
            ZENVAREX.DialogTo.Periodx(FromDt, ToDt, ePeriodSpan.OpenToClose, eSpanRestrict.RestrictBothDates, True, True)

            ' Overrides the chosen start with the company opening date. The gross profit, net
            ' profit and balance sheet are then always cumulative from the opening date up to the
            ' chosen ToDt.
            FromDt = BusinessData.Options.Company.OpeningDt

            'Generates common DataTable t which is shared by both Gross Profit & Net Profit Reports
            '               Shift pattern is like ** Gross profit appears on Net Profit
            dtGp = Nothing
            dtGp = oACC1.MakeGrossProfitReport(FromDt, ToDt)
            dtNp = Nothing
            ' The net profit table is built only when the gross profit table has rows. With an
            ' empty gross profit table, dtNp stays Nothing and the balance sheet gets a net profit
            ' of 0.
            If dtGp.Rows.Count > 0 Then dtNp = oACC1.MakeNetProfitReport(dtGp, FromDt, ToDt)

            NetProfit = 0 ' 0 = 0 works, 0.00 = 0.00 is obviously also TRUE, but 0 <> 0.00  is FALSE!!!
            If dtNp IsNot Nothing AndAlso (dtNp.Rows.Count > 0) Then
                Using m As New BindingSource
                    m.DataSource = dtNp
                    ' Rows is read late-bound from DataSource, which is typed Object. The
                    ' BindingSource only wraps dtNp for this loop.
                    For Each dr As DataRow In m.DataSource.Rows
                        ' Every row is scanned, and the last matching row wins. MainHead is
                        ' trimmed, then compared exactly with the two carry-over captions; all
                        ' other rows are ignored. MainHeadValue is converted implicitly to
                        ' Decimal, so a DBNull there would throw and end in Catch.
                        If dr("MainHead").ToString.Trim = "Net Profit c/o" Then
                            NetProfit = dr("MainHeadValue")
                        ElseIf dr("MainHead").ToString.Trim = "Net Loss c/o" Then
                            ' A loss is stored as a negative profit. For example, MainHeadValue
                            ' 5000 under "Net Loss c/o" gives NetProfit = -5000, while 5000 under
                            ' "Net Profit c/o" gives +5000.
                            NetProfit = -1 * dr("MainHeadValue")
                        End If
                    Next
                End Using

            End If

            Dim q As New oReports.WIN
            ' MakeBalanceSheet receives the signed net profit, together with the same opening-date
            ' start and chosen end date used for the profit tables. Its result goes straight to
            ' the BalanceSheet viewer.
            q.BalanceSheet(oACC1.MakeBalanceSheet(FromDt, ToDt, NetProfit), FromDt, ToDt)

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub ItemwiseSalesAnalysisToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Follows the standard modal pattern. No Handles clause is attached, so this
            ' declaration does not bind it to any menu item.
            Dim frm As New frmAnalysis
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub ToolStripMenuItemInventory_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InventoryAnalysisToolStripMenuItem.Click
        Try
            Dim frm As New frmInventoryAnalysis
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub
    Private Sub PaymentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PaymentToolStripMenuItem.Click
        Try
            Dim frm As New CashbookPaymentNew
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        Finally
            GC.Collect()
        End Try
    End Sub
    Private Sub ReceiptToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReceiptToolStripMenuItem.Click
        Try
            Dim frm As New CashbookReceiveNew
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        Finally
            GC.Collect()
        End Try
    End Sub
    Private Sub ContraToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContraToolStripMenuItem.Click
        Try
            Dim frm As New CashbookContra
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub InventoryWiseProfitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InventoryWiseProfitToolStripMenuItem.Click
        Try
            Dim frm As New frmInventoryProfit
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub TdadingBalanceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim frmR As New frmFinalReports
            ' GC.Collect is called here, inside the Try and right after Dispose, rather than in a
            ' Finally. It is skipped if ShowDialog throws.
            frmR.ShowDialog()
            frmR.Dispose()
            GC.Collect()
            frmR = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub SalesReturnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalesReturnToolStripMenuItem.Click
        Try
            Try
                ' Business types 1 to 4 and 6 go to the first Case and all others to Case Else.
                ' Both branches open frmSalesReturnMedicineWholeSale, so the business type does
                ' not change which form appears.
                Select Case CInt(ModuleMain1.oOPTION1.BusinessType)
                    Case 1 To 4, 6
                        Using frmSR As New frmSalesReturnMedicineWholeSale
                            frmSR.ShowDialog()
                            ' Using disposes the form again when the block exits. Calling Dispose
                            ' a second time on a Form is harmless.
                            frmSR.Dispose()
                        End Using

                    Case Else
                        Using frmSR As New frmSalesReturnMedicineWholeSale
                            frmSR.ShowDialog()
                            frmSR.Dispose()
                        End Using
                End Select

            Catch ex As Exception
                ' The inner Try catches every exception from the form. The outer Catch can
                ' therefore only see failures from the GC.Collect that follows the inner block.
                MyError.ViewSingle(ex, Nothing)
            Finally
                GC.Collect()
            End Try
            GC.Collect()
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub PurchaseReturnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PurchaseReturnToolStripMenuItem.Click
        Try
            ' Same split as sales return: types 1 to 4 and 6 versus the rest. Both branches open
            ' frmPurchaseReturn.
            Select Case CInt(ModuleMain1.oOPTION1.BusinessType)

                Case 1 To 4, 6
                    Using frm As New frmPurchaseReturn
                        frm.ShowDialog()
                        frm.Dispose()
                    End Using

                Case Else
                    Using frm As New frmPurchaseReturn
                        frm.ShowDialog()
                        frm.Dispose()
                    End Using
            End Select

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub OtherReportsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OtherReportsToolStripMenuItem.Click
        Try
            ' The other-reports form is shown modally and its memory collected in Finally, like
            ' the cashbook entries.
            Dim frm As New frmOtherReports
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub AccountsBalanceAnalysisToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim frm As New frmAccountsBalanceAnalysis
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub ImportFromAnotherHISABFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Follows the standard modal pattern. There is no Handles clause, so this declaration
            ' does not wire it to any menu item.
            Dim frm As New frmImportAnotherByType
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub ImportFromOldHISABToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim frm As New frmImportOldHisab
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub ToolStripMenuAutoUpdate_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' start the AutoUpdate application
        If My.Computer.FileSystem.FileExists(Application.StartupPath & "\AutoUpdateHisab.exe") Then
            ' make temp folder to copy the autoupdateHisab.exe

            If My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.SpecialDirectories.Temp & "\hisabupdate") = True Then
                ' Any earlier hisabupdate folder under the user's temp directory is deleted with
                ' all its contents. Each run therefore starts from an empty folder that holds only
                ' the fresh copy.
                My.Computer.FileSystem.DeleteDirectory(My.Computer.FileSystem.SpecialDirectories.Temp & "\hisabupdate", FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If
            My.Computer.FileSystem.CreateDirectory(My.Computer.FileSystem.SpecialDirectories.Temp & "\hisabupdate")
            ' Copies the updater into the temp folder with overwrite set to True. The process is
            ' then started from that copy, not from the startup folder.
            My.Computer.FileSystem.CopyFile(Application.StartupPath & "\AutoUpdateHisab.exe", My.Computer.FileSystem.SpecialDirectories.Temp & "\hisabupdate\AutoUpdateHisab.exe", True)

            Dim unzipSubProcess As Process
            Dim unzipSubProcessID As Integer

            unzipSubProcess = Process.Start(My.Computer.FileSystem.SpecialDirectories.Temp & "\hisabupdate\AutoUpdateHisab.exe")
            unzipSubProcessID = unzipSubProcess.Id
            ' WaitForExit blocks the calling UI thread until the updater ends, so the main window
            ' stops responding meanwhile. This method has no Try, so file-system or process-start
            ' exceptions go to the caller.
            unzipSubProcess.WaitForExit()
            Dim exitcode As Integer = -1
            If unzipSubProcess.HasExited Then
                ' After WaitForExit returns, HasExited is True, so the updater's exit code
                ' replaces the initial -1.
                exitcode = unzipSubProcess.ExitCode
            End If

        Else
            MessageBox.Show("Programme not available")
        End If

    End Sub

    Private Sub StockSummaryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            ' Follows the standard modal pattern with no garbage collection. Like several other
            ' handlers here, it has no Handles clause.
            Dim frm As New frmStockSummaryReport
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub PurchaseOrderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PurchaseOrderToolStripMenuItem.Click
        Try
            ' Opens frmPOMedicineWholesale for every business type; no branch on oOPTION1 is made
            ' here.
            Dim frm As New frmPOMedicineWholesale
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub ToolStripMenuSetPeriod_Click(sender As Object, e As EventArgs) Handles ToolStripMenuSetPeriod.Click
        Try
            ' Seeds the dialog with the current working period, so the user edits the existing
            ' range instead of starting from default dates.
            Dim fromDt As DateTime = oOPTION1.MyFromDt
            Dim ToDt As DateTime = oOPTION1.MyToDt
            ' Dt1ToDt2 and NoRestrict let the user pick any two dates. Whatever values come back
            ' are stored as the new period.
            ZENVAREX.DialogTo.Periodx(fromDt, ToDt, ePeriodSpan.Dt1ToDt2, eSpanRestrict.NoRestrict, True, True)
            ' The period is saved only when no exception was raised earlier in the Try. A failure
            ' in the dialog leaves oOPTION1's period unchanged.
            oOPTION1.SetMyPeriod(fromDt, ToDt)

        Catch ex As Exception
            HisabSys.MyError.ViewSingle(ex, Nothing)
        End Try

    End Sub

    Private Sub ToolStripHotKey_Click(sender As Object, e As EventArgs) Handles ToolStripHotKey.Click
        Try
            Dim frm As New HotKeyList
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub MyThreadedTask()

    End Sub

    Private Sub aMDIParent_SQL_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Forces a collection once the main form has been disposed, matching the clean-up done
        ' after individual dialogs.
        GC.Collect()

    End Sub

    Private Sub TestToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestToolStripMenuItem.Click
        Try
            ' Fully qualified as HisabGST.frmTest, so the form is found in this project's
            ' namespace. Errors go to HisabSys.MyError explicitly.
            Dim frm As New HisabGST.frmTest
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            HisabSys.MyError.ViewSingle(ex, Nothing)
        End Try

    End Sub

    Private Sub AccountsTreeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AccountsTreeToolStripMenuItem.Click
        Try
            ' Follows the standard modal pattern; its errors are reported through the fully
            ' qualified HisabSys.MyError.
            Dim frm As New frmAccountsTree
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            HisabSys.MyError.ViewSingle(ex, Nothing)
        End Try

    End Sub

    Private Sub StatisticsToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Try
            Dim frm As New frmStatistics
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            HisabSys.MyError.ViewSingle(ex, Nothing)
        End Try

    End Sub

    Private Sub AccountsAnalysisToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles AccountsAnalysisToolStripMenuItem.Click
        Try
            ' The Accounts Analysis menu item opens frmPaymentAnalysis. The menu name and the form
            ' name differ, so search by form when tracing this screen.
            Dim frm As New frmPaymentAnalysis
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing

        Catch ex As Exception
            HisabSys.MyError.ViewSingle(ex, Nothing)
        End Try

    End Sub


    Private Sub PreviousYearToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Try
            ' Follows the standard modal pattern. With no Handles clause, this declaration binds
            ' it to no menu item.
            Dim frmPY As New frmPreviousYear
            frmPY.ShowDialog()
            frmPY.Dispose()
            frmPY = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub MentenanceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MentenanceToolStripMenuItem.Click
        Try
            ' The maintenance form reuses the frmPY variable name from the previous-year handler,
            ' but it is a separate local instance.
            Dim frmPY As New frmMaintenance
            frmPY.ShowDialog()
            frmPY.Dispose()
            frmPY = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try

    End Sub

    Private Sub BatchSearchToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles BatchSearchToolStripMenuItem1.Click
        Try
            ' Batch search uses frmBatchSearchNew and, like the cashbook and report dialogs,
            ' collects memory in Finally after the form closes.
            Dim frmPY As New frmBatchSearchNew
            frmPY.ShowDialog()
            frmPY.Dispose()
            frmPY = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        Finally
            GC.Collect()
        End Try
    End Sub

End Class
End Namespace
