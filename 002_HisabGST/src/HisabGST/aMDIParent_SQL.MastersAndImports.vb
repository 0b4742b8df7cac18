' Menu click handlers for the main window. They open master, import, transaction and tool forms
' modally, preview period-based Crystal reports, and rebuild a supplier-to-manufacturer table from
' purchase ledger rows. Most handlers follow one pattern: create the form, call ShowDialog, call
' Dispose, and pass any exception to MyError.ViewSingle. The report handlers get a from/to period
' from ZENVAREX.DialogTo.Periodx, put the two dates into an ArrayList in that order, and hand the
' list to HisabSAP.Reports.Preview with a .rpt file name. The two multi-bill handlers instead send
' the chosen period through SQL Server to get text dates for their forms, and a few handlers check
' oOPTION1.BusinessType or LocalUsrRole before opening anything.
Imports System.Data.SqlClient
Imports HisabSys
Imports HisabGstES
Imports Newtonsoft.Json
Imports HisabGST.HisabError

Namespace HisabGST
Partial Public Class aMDIParent_SQL
    Inherits Form

    ''' <summary>
    ''' Asks for a period and previews SalesReturn.rpt for it; the steps match the other period
    ''' reports in this class, and only the file name and window title differ.
    ''' </summary>
    Private Sub PeriodicSalesReturnToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PeriodicSalesReturnToolStripMenuItem.Click
        ''here is Your way to enter handle code...
        Try

            Dim dtFrom As Date
            Dim dtTo As Date

            ' dtFrom and dtTo are only declared before this call and are read right after it, so
            ' the handler depends on Periodx to fill both with the chosen range.
            Call ZENVAREX.DialogTo.Periodx(dtFrom, dtTo, ePeriodSpan.OpenToClose, eSpanRestrict.NoRestrict)

            ' ArrayList keeps insertion order, so Preview receives the from date at index 0 and
            ' the to date at index 1; swapping the two Add calls would swap them in what Preview
            ' receives.
            Dim sPeriodParamList As New ArrayList
            sPeriodParamList.Add(dtFrom)
            sPeriodParamList.Add(dtTo)

            Dim Crystal = New HisabSys.sCrystalAttribs
            With Crystal
                ' SetDefault runs first, so the title and group-tree values set on the next lines
                ' are the last ones written to Crystal.
                .SetDefault()
                .WinTitle = "Sales Return"
                .DisplayGroupTree = False
                .ShowGroupTreeButton = False

            End With


            Call HisabSAP.Reports.Preview("SalesReturn.rpt", Crystal, "", sPeriodParamList)
            ' Puts focus back on the main window once the preview call has returned.
            Me.Focus()


        Catch ex As Exception
            ' A failure in the period dialog or the preview lands here, and nothing after the
            ' failing step runs.
            MyError.ViewSingle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The Handles clause binds this method to RunProgrmsToolStripMenuItem, whatever the method
    ''' name suggests.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles RunProgrmsToolStripMenuItem.Click
        ''here is Your way to enter handle code...
        Try
            Dim objfrmRunPrograms As New frmRunPrograms
            ' ShowDialog blocks until the form closes. A form shown modally is not disposed when
            ' it closes, so Dispose has to be called explicitly.
            objfrmRunPrograms.ShowDialog()
            objfrmRunPrograms.Dispose()
            objfrmRunPrograms = Nothing

        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    Private Sub DashBoardToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DashBoardToolStripMenuItem.Click
        ''here is Your way to enter handle code...
        Try
            Dim objfrmDashBoard As New frmDashBoard
            objfrmDashBoard.ShowDialog()
            objfrmDashBoard.Dispose()
            objfrmDashBoard = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    Private Sub EditedAuditToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditedAuditToolStripMenuItem.Click
        ''here is Your way to enter handle code...
        Try
            ' The password form is shown and disposed first, and myPassword is read afterwards.
            ' CStr turns that value into text, and any value that does not match the fixed string
            ' ends the handler with a message before the period prompt appears.
            Dim objfrmPasswordCheck As New frmPasswordCheck
            objfrmPasswordCheck.ShowDialog()
            objfrmPasswordCheck.Dispose()
            If Not CStr(objfrmPasswordCheck.myPassword) = "<EDITED_AUDIT_PASSWORD>" Then
                MessageBox.Show("Wrong password")
                Exit Sub
            End If

            Dim dtFrom As Date
            Dim dtTo As Date

            ' After a password match, this follows the same period and preview flow as the sales
            ' return report, but with EditedAudit.rpt.
            Call ZENVAREX.DialogTo.Periodx(dtFrom, dtTo, ePeriodSpan.OpenToClose, eSpanRestrict.NoRestrict)

            Dim sPeriodParamList As New ArrayList
            sPeriodParamList.Add(dtFrom)
            sPeriodParamList.Add(dtTo)

            Dim Crystal = New HisabSys.sCrystalAttribs
            With Crystal
                .SetDefault()
                .WinTitle = "Edited Audit"
                .DisplayGroupTree = False
                .ShowGroupTreeButton = False

            End With


            Call HisabSAP.Reports.Preview("EditedAudit.rpt", Crystal, "", sPeriodParamList)
            Me.Focus()


        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    Private Sub PriceListUpdateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PriceListUpdateToolStripMenuItem.Click
        ''here is Your way to enter handle code...
        Try
            Dim frmPriceListUpdate As New frmPriceListUpdate
            frmPriceListUpdate.ShowDialog()
            frmPriceListUpdate.Dispose()
            frmPriceListUpdate = Nothing

        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    Private Sub EditedAcoountsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditedAcoountsToolStripMenuItem.Click
        ''here is Your way to enter handle code...
        Try
            ' Opens the account edit/delete audit form with no password check, unlike the edited
            ' audit report above.
            Dim objForm As New frmAuditAccountEditDelete
            objForm.ShowDialog()
            objForm.Dispose()
            objForm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    Private Sub MulticompanyLedgerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MulticompanyLedgerToolStripMenuItem.Click
        ''here is Your way to enter handle code...
        Try
            Dim frm As New frmCombindAccountsAnalysis
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing

        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    Private Sub MultipleBillPrintToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MultipleBillPrintToolStripMenuItem.Click
        ''here is Your way to enter handle code...
        Try
            Dim Dt1 As Date
            Dim dt2 As Date
            ' DefaultToDefault is passed as the span mode here, where the report handlers pass
            ' OpenToClose.
            ZENVAREX.DialogTo.Periodx(Dt1, dt2, ePeriodSpan.DefaultToDefault, eSpanRestrict.NoRestrict)
            ' Each date is written as dd-MM-yy using the invariant culture. SQL style 5 parses
            ' that dd-mm-yy text into a DATE, and style 120 converts it back as yyyy-mm-dd
            ' hh:mi:ss, which fills CHAR(19) exactly with a time of 00:00:00. The two-digit year
            ' is resolved by the server's two-digit year cutoff. The SELECT has no FROM, so it
            ' always returns exactly one row.
            Dim sPeriod As DataTable = DataMaster.oSQL.openQuery("SELECT CONVERT(CHAR(19), CONVERT(DATE, '" + Dt1.ToString("dd-MM-yy", System.Globalization.CultureInfo.InvariantCulture) + "', 5), 120) as d1, CONVERT(CHAR(19), CONVERT(DATE, '" + dt2.ToString("dd-MM-yy", System.Globalization.CultureInfo.InvariantCulture) + "', 5), 120) as d2")
            Dim frmMultiSaleBills As New frmMultiSaleBills
            ' Row 0 always exists for the reason above; d1 and d2 are the 19-character strings,
            ' assigned to DateFrom and DateTo before the form is shown.
            frmMultiSaleBills.DateFrom = sPeriod.Rows(0).Item("d1")
            frmMultiSaleBills.DateTo = sPeriod.Rows(0).Item("d2")
            frmMultiSaleBills.ShowDialog()
            frmMultiSaleBills.Dispose()
            Me.Focus()
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Standard modal open and dispose. The Finally forces a garbage collection after the form
    ''' closes, and also when opening it failed.
    ''' </summary>
    Private Sub SalesOrderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalesOrderToolStripMenuItem.Click
        ''here is Your way to enter handle code...
        Try
            Dim objfrm As New frmSalesOrder
            objfrm.ShowDialog()
            objfrm.Dispose()
            objfrm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex)
        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub aMDIParent_SQL_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Repaints the main window at once when it is first shown, instead of waiting for queued
        ' paint messages.
        Me.Refresh()
    End Sub

    Private Sub StudentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StudentToolStripMenuItem.Click
        Try
            Dim frm As New frmStudent
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex)
        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub JournalByBundleACToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles JournalByBundleACToolStripMenuItem.Click
        Try
            ' The Finally block below runs GC.Collect whether the bundle entry form opened or
            ' threw.
            Dim objfrm As New BundleAccEntry
            objfrm.ShowDialog()
            objfrm.Dispose()
            objfrm = Nothing

        Catch ex As Exception
            MyError.ViewSingle(ex)
        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub AnalysisReportsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnalysisReportsToolStripMenuItem.Click
        Try
            ' The local variable shares its name with the form type; New still creates an instance
            ' of the type.
            Dim frmAnalysisReports As New frmAnalysisReports
            frmAnalysisReports.ShowDialog()
            frmAnalysisReports.Dispose()
            frmAnalysisReports = Nothing

        Catch ex As Exception
            MyError.ViewSingle(ex)
        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub PeriodicSalesOrderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PeriodicSalesOrderToolStripMenuItem.Click
        ''here is Your way to enter handle code...
        Try

            Dim dtFrom As Date
            Dim dtTo As Date

            ' Same period and preview flow as the sales return report, but with SalesOrder.rpt.
            Call ZENVAREX.DialogTo.Periodx(dtFrom, dtTo, ePeriodSpan.OpenToClose, eSpanRestrict.NoRestrict)

            Dim sPeriodParamList As New ArrayList
            sPeriodParamList.Add(dtFrom)
            sPeriodParamList.Add(dtTo)

            Dim Crystal = New HisabSys.sCrystalAttribs
            With Crystal
                .SetDefault()
                .WinTitle = "Sales Order"
                .DisplayGroupTree = False
                .ShowGroupTreeButton = False

            End With

            Call HisabSAP.Reports.Preview("SalesOrder.rpt", Crystal, "", sPeriodParamList)
            Me.Focus()

        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    Private Sub ImportFromAnotherHisabDatabaseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportFromAnotherHisabDatabaseToolStripMenuItem.Click
        Try
            ' Each import handler from here on only opens its form modally; any import work
            ' happens inside that form, and its exceptions reach MyError.ViewSingle.
            Dim frm As New frmImportAnotherByType
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing

        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    Private Sub ImportFromOldHISABToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ImportFromOldHISABToolStripMenuItem1.Click
        Try
            Dim frm As New frmImportOldHisab
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing

        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    Private Sub ImportFromOldEBAToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportFromOldEBAToolStripMenuItem.Click
        Try
            Dim frm As New frmImportFromOldEBA
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing

        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    Private Sub ImportNewTransactionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportNewTransactionToolStripMenuItem.Click
        Try
            Dim frm As New frmImportNewTransaction
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing

        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    Private Sub StockJournalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StockJournalToolStripMenuItem.Click
        Try
            ' Opens the stock journal form with the plain open, dispose, and error pattern and no
            ' GC call.
            Dim objfrmStockJournal As New frmStockJournal
            objfrmStockJournal.ShowDialog()
            objfrmStockJournal.Dispose()
            objfrmStockJournal = Nothing

        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    Private Sub PurchaseWiseSalesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PurchaseWiseSalesToolStripMenuItem.Click
        ''here is Your way to enter handle code...
        Try
            Dim Dt1 As Date
            Dim dt2 As Date
            ' Same SQL round trip of the period as the multiple bill print handler, here feeding
            ' the purchase bills form.
            ZENVAREX.DialogTo.Periodx(Dt1, dt2, ePeriodSpan.DefaultToDefault, eSpanRestrict.NoRestrict)
            Dim sPeriod As DataTable = DataMaster.oSQL.openQuery("SELECT CONVERT(CHAR(19), CONVERT(DATE, '" + Dt1.ToString("dd-MM-yy", System.Globalization.CultureInfo.InvariantCulture) + "', 5), 120) as d1, CONVERT(CHAR(19), CONVERT(DATE, '" + dt2.ToString("dd-MM-yy", System.Globalization.CultureInfo.InvariantCulture) + "', 5), 120) as d2")
            Dim frmMultiPurchaseBills As New frmMultiPurchaseBills
            frmMultiPurchaseBills.DateFrom = sPeriod.Rows(0).Item("d1")
            frmMultiPurchaseBills.DateTo = sPeriod.Rows(0).Item("d2")
            ' DateFrom and DateTo must be set before ShowDialog because the form is already
            ' running modally once that call starts.
            frmMultiPurchaseBills.ShowDialog()
            frmMultiPurchaseBills.Dispose()
            Me.Focus()

        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' There is no Try here, so an exception from creating or showing this form is not passed to
    ''' MyError.ViewSingle; it leaves the click handler, and Dispose is not reached.
    ''' </summary>
    Private Sub ConvertSalesOrderToSalesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConvertSalesOrderToSalesToolStripMenuItem.Click
        Dim frmSaleOrderList As New frmSaleOrderList
        frmSaleOrderList.ShowDialog()
        frmSaleOrderList.Dispose()
    End Sub

    Private Sub ExportToIQVIAToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportToIQVIAToolStripMenuItem.Click
        ' Like the sales order list handler, this has no Try, so errors are not passed to
        ' MyError.ViewSingle and Dispose is skipped when ShowDialog throws.
        Dim frmIQVIA As New frmIQVIA
        frmIQVIA.ShowDialog()
        frmIQVIA.Dispose()
    End Sub

    Private Sub CreateEInvoiceJSONToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateEInvoiceJSONToolStripMenuItem.Click
        Try
            ' End Using disposes the form even if ShowDialog throws; the explicit Dispose inside
            ' disposes it earlier on the normal path.
            Using frm As New FrmCreateJson
                frm.ShowDialog()
                frm.Dispose()
            End Using
            ' GC.Collect sits inside the Try after the Using, so it is skipped when an exception
            ' occurs, unlike the handlers that call it in Finally.
            GC.Collect()
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub


    Private Sub ItemGroupToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ItemGroupToolStripMenuItem.Click
    End Sub

    Private Sub ItemsProductsToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles ItemsProductsToolStripMenuItem.Click
        Try

            ' BusinessType is converted to Integer and compared with eBusinessTypes members. Every
            ' branch opens frmItems1 in the same way, so the business type does not change which
            ' form appears.
            Select Case CInt(oOPTION1.BusinessType)
                Case eBusinessTypes.Dairy, eBusinessTypes.Hutment, eBusinessTypes.Medical, eBusinessTypes.Distributor
                    Dim frmItems1 As New frmItems1
                    ' Using on an existing variable disposes that instance at End Using, just as
                    ' the declaring form of Using on the third branch does.
                    Using (frmItems1)

                        frmItems1.ShowDialog()
                        frmItems1.Dispose()
                    End Using

                Case eBusinessTypes.Marketing, eBusinessTypes.Godown, eBusinessTypes.Wholesale
                    Dim frmItems1 As New frmItems1
                    Using (frmItems1)

                        frmItems1.ShowDialog()
                        frmItems1.Dispose()
                    End Using

                Case Else

                    Using frmItems As New frmItems1
                        frmItems.ShowDialog()
                        frmItems.Dispose()
                    End Using
            End Select
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    Private Sub ManufacturingToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles ManufacturingToolStripMenuItem.Click
        Try

            ' Opens the manufactured items form with the plain pattern and does not check the
            ' business type, unlike the manufacturing journal handler.
            Dim frmManufactItems As New frmManufactItems
            frmManufactItems.ShowDialog()
            frmManufactItems.Dispose()
            frmManufactItems = Nothing

        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    Private Sub ServicesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ServicesToolStripMenuItem.Click
        Try
            Dim frm As New frmService
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
        ' Activate is outside the Try, so the main window is activated even after an error was
        ' shown.
        Activate()
    End Sub

    Private Sub mnuDrugList_Click(sender As Object, e As EventArgs) Handles mnuDrugList.Click
        ''here is Your way to enter handle code...
        Try
            ' Opens the drug type list modally; the local variable has the same name as its type.
            Dim frmDrugType As New frmDrugType
            frmDrugType.ShowDialog()
            frmDrugType.Dispose()
            frmDrugType = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    Private Sub HSNAndDescriptionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HSNAndDescriptionToolStripMenuItem.Click
        Try
            Dim frm As New frmItemHSN
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    Private Sub AccountsHeadBundleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AccountsHeadBundleToolStripMenuItem.Click
        Try
            ' Account head bundles open here, and GC.Collect in Finally runs after the form closes
            ' or fails.
            Dim objfrm As New frmHeadListBundle
            objfrm.ShowDialog()
            objfrm.Dispose()
            objfrm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex)
        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub ToolStripMenuCustDiscount_Click(sender As Object, e As EventArgs) Handles ToolStripMenuCustDiscount.Click
        ' Permission is checked before any form is created. Users without EditDiscountChart only
        ' see the message, and the Try covers only the authorised path.
        If Not LocalUsrRole.EditDiscountChart Then
            MessageBox.Show("You are not authorised to edit discount chart")
        Else
            Try
                Dim frm As New frmCustDiscChart
                frm.ShowDialog()
                frm.Dispose()
                frm = Nothing
            Catch ex As Exception
                MyError.ViewSingle(ex)
            End Try
        End If

    End Sub

    Private Sub TransactionImportModelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TransactionImportModelToolStripMenuItem.Click
        Try
            Dim frm As New ImportModel
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    Private Sub CreateSupplierWiseManufacturerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateSupplierWiseManufacturerToolStripMenuItem.Click
        ' DISTINCT returns each vendor and manufacturer pair once, taken from ledger rows whose
        ' debit party is 'Purchase Accounts'. The whole method has no outer Try, so a failure in
        ' this query or in the later updates leaves the handler.
        Using dt As DataTable = DataMaster.oSQL.openQuery("SELECT DISTINCT crParty as VendorName,Mfgby as MfgName FROM ItemLedger WHERE drParty='Purchase Accounts' ORDER BY crParty,Mfgby")
            ' The table is cleared only when the query found rows. An empty result leaves the
            ' existing SupplierWiseMfg rows as they were, but the two ID updates below still run
            ' over them.
            If dt.Rows.Count > 0 Then
                DataMaster.oSQL.Run.NonQuery("DELETE FROM SupplierWiseMfg")
                For Each dr As DataRow In dt.Rows
                    ' DBNull.ToString returns an empty string, so a row with a null or empty
                    ' vendor or manufacturer name is skipped. And evaluates both sides here.
                    If Len(dr("VendorName").ToString) > 0 And Len(dr("MfgName").ToString) > 0 Then
                        ' Each insert has its own Try. A failed row is reported through
                        ' clsCommon.ShowError and the loop continues, so the rebuilt table can
                        ' lack some pairs.
                        Try
                            ' Both values go through oLIB.Strings.ToSave and are joined with one
                            ' comma to match the two-column list VendorName,MfgName.
                            DataMaster.oSQL.Run.InsertCommand("SupplierWiseMfg", "VendorName,MfgName", oLIB.Strings.ToSave(dr("VendorName")) + "," + oLIB.Strings.ToSave(dr("MfgName")))
                        Catch ex As Exception
                            clsCommon.ShowError(ex:=ex)
                        End Try

                    End If
                Next
            End If

        End Using
        ' vendorID is set only where VendorName exactly equals an acclist.nm. Rows with no
        ' matching account are not touched by this inner-join update, and if several accounts
        ' share a name, SQL Server uses one of them without a defined choice.
        DataMaster.oSQL.Run.NonQuery("update SupplierWiseMfg set vendorID=acclist.hID from SupplierWiseMfg inner join acclist on SupplierWiseMfg.VendorName=acclist.nm")
        ' MfgID is resolved the same way against ListMaster.nm, after vendorID, and with the same
        ' rules for missing or repeated names.
        DataMaster.oSQL.Run.NonQuery("update SupplierWiseMfg set MfgID=ListMaster.hID from SupplierWiseMfg inner join ListMaster on SupplierWiseMfg.MfgName=ListMaster.nm")
        ' This message appears whenever the updates finish, including when some single inserts
        ' above failed and showed errors.
        MessageBox.Show("Completed Successfully")
    End Sub

    Private Sub TransporterToolStripMenu_Click(sender As Object, e As EventArgs) Handles TransporterToolStripMenu.Click
        Try
            Dim objfrmTransport As New frmTransport
            objfrmTransport.ShowDialog()
            objfrmTransport.Dispose()
            objfrmTransport = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    Private Sub ToolStripMenuItemActvateTax_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItemActvateTax.Click
        ''here is Your way to enter handle code...
        Try
            ' Opens the tax form modally with the standard dispose-after-close pattern.
            Dim objfrmTax As New frmTax
            objfrmTax.ShowDialog()
            objfrmTax.Dispose()
            objfrmTax = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub


    Private Sub ServiceReceiveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ServiceReceiveToolStripMenuItem.Click
        Try
            ' Service receive follows the Finally GC.Collect pattern and then activates the main
            ' window outside the Try, as the services handler does.
            Dim objfrm As New frmServiceReceive

            objfrm.ShowDialog()
            objfrm.Dispose()
            objfrm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex)
        Finally
            GC.Collect()
        End Try
        Activate()
    End Sub

    Private Sub ServiceProvideToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ServiceProvideToolStripMenuItem.Click
        Try
            ' Same as service receive but with the service provide form; Activate also runs after
            ' an error.
            Dim objfrm As New frmServiceProvide

            objfrm.ShowDialog()
            objfrm.Dispose()
            objfrm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex)
        Finally
            GC.Collect()
        End Try
        Activate()
    End Sub
    Private Sub ServiceReturnToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ServiceReturnToolStripMenuItem.Click
        Try
            ' End Using disposes the return form even on error, while GC.Collect after it is
            ' skipped when an exception occurs.
            Using objfrm As New frmSerViceReturn
                objfrm.ShowDialog()
                objfrm.Dispose()
            End Using
            GC.Collect()
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub
    Private Sub ServiceReceiveReturnToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ServiceReceiveReturnToolStripMenuItem.Click
        Try
            ' Same Using pattern as service return, with the debit note return form.
            Using objfrm As New frmServiceReturnDrNote
                objfrm.ShowDialog()
                objfrm.Dispose()
            End Using
            GC.Collect()
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    Private Sub GSTInformationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GSTInformationToolStripMenuItem.Click
        ''here is Your way to enter handle code...
        Try
            ' Opens the GST information form inside Using; GC.Collect runs only on the normal
            ' path.
            Using objfrm As New frmGstInfo
                objfrm.ShowDialog()
                objfrm.Dispose()
            End Using
            GC.Collect()
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    Private Sub PrintBarcodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintBarcodeToolStripMenuItem.Click
        Try
            ' The barcode print form is disposed at End Using whether printing succeeds or throws.
            Using objBarCodePrint As New BarcodePrint
                objBarCodePrint.ShowDialog()
                objBarCodePrint.Dispose()
            End Using
            GC.Collect()
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    Private Sub ManufacturingJournalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManufacturingJournalToolStripMenuItem.Click
        ''here is Your way to enter handle code...
        Try
            ' Only the Manufacturing business type opens the journal. Every other type falls
            ' through the Select with no form and no message, while the Finally still runs
            ' GC.Collect.
            Select Case CInt(oOPTION1.BusinessType)
                Case eBusinessTypes.Manufacturing
                    Using obj As New frmManufacturingJournal
                        obj.ShowDialog()
                        obj.Dispose()
                    End Using

            End Select
        Catch ex As Exception
            MyError.ViewSingle(ex)
        Finally
            ' Runs for every business type, including those for which no form was opened.
            GC.Collect()
        End Try
    End Sub

End Class
End Namespace
