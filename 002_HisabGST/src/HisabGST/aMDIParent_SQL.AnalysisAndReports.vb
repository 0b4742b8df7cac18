' Menu click handlers for the main MDI window that open report, analysis, import and maintenance
' tools. Most handlers follow one pattern: create a dialog form, show it modally with ShowDialog
' so the handler waits until the user closes it, dispose it, and pass any exception to
' MyError.ViewSingle. Report handlers instead fill an sCrystalAttribs object with a window title
' and hidden group tree, optionally ask for a date range through ZENVAREX.DialogTo.Periodx, and
' pass the .rpt file name and dates to HisabSAP.Reports.Preview. Some handlers open their form
' only after a password check or when a file exists in Master.BINPath. One handler rebuilds
' ItemDetails rows with last-receipt rates through a stored procedure.
Imports System.Windows.Forms
Imports DevExpress.XtraReports.UI
Imports HisabSys
Imports HisabSys.SystemData

Namespace HisabGST
Partial Public Class aMDIParent_SQL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Wait form shown around the ItemDetails refresh loop further down.
    ''' </summary>
    Private WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager

    ''' <summary>
    ''' ShowDialog returns only after the form closes. A form shown modally is hidden, not disposed,
    ''' when it closes, so Dispose is called explicitly. The Finally block forces a garbage
    ''' collection whether or not the form threw.
    ''' </summary>
    Private Sub FullItemLedgerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FullItemLedgerToolStripMenuItem.Click
        Try
            Dim F As New frmPrintItemLedgerFull
            F.ShowDialog()
            F.Dispose()
            F = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub LanGlobalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LanGlobalToolStripMenuItem.Click
        Try
            ' BINPath is joined to the file name with no separator, so it must already end with
            ' one. The LAN form opens only when LAN.MDB is present there.
            If System.IO.File.Exists(Master.BINPath & "LAN.MDB") Then
                Dim F As New frmLanGlobal
                F.ShowDialog()
                F.Dispose()
                F = Nothing
            Else
                MessageBox.Show("LAN.MDB does not exist")
            End If

        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Wired to the account-import-error menu item. It previews DuplicateAccountname.rpt with no
    ''' date arguments; both trailing arguments are Nothing.
    ''' </summary>
    Private Sub CheckImportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AccountImportErrorToolStripMenuItem.Click
        Try
            Dim CrParam As sCrystalAttribs
            CrParam = New sCrystalAttribs
            ' SetDefault runs first so that the title and group-tree flags set after it are the
            ' values the preview receives.
            CrParam.SetDefault()
            CrParam.WinTitle = "Duplicate Account Import"
            With CrParam
                .DisplayGroupTree = False
                .ShowGroupTreeButton = False
            End With

            HisabSAP.Reports.Preview("DuplicateAccountname.rpt", CrParam, "", Nothing, Nothing)
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to the tax-wise items menu item, but it opens the check-import form.
    ''' </summary>
    Private Sub TaxWiseItemsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TaxWiseItemsToolStripMenuItem.Click
        Try
            Dim oFrm As New frmCheckImport
            oFrm.ShowDialog()
            oFrm.Dispose()
            oFrm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub YearEndingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles YearEndingToolStripMenuItem.Click
        Try
            Dim o As New frmYearEnding
            o.ShowDialog()
            o.Dispose()
            o = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' There is no Handles clause, so this handler runs only if it is attached somewhere with
    ''' AddHandler.
    ''' </summary>
    Private Sub RegisterToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Try
            Dim oFrm As New frmRegistration
            oFrm.ShowDialog()
            oFrm.Dispose()
            oFrm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub MFGWiseRouteWiseSalesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MFGWiseRouteWiseSalesToolStripMenuItem.Click
        Try
            Dim oFrm As New RouteMfgItemSale
            oFrm.ShowDialog()
            oFrm.Dispose()
            oFrm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub ToolStripMenuItemVersion_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItemVersion.Click
        Try
            Dim oFrm As New VersionInformation
            oFrm.ShowDialog()
            oFrm.Dispose()
            oFrm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to the MFG-wise sales summary menu item whatever the method name says; it opens
    ''' frmSaleByMFG.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click_1(sender As Object, e As EventArgs) Handles MFGwiseSalesSummaryToolStripMenuItem.Click
        Try
            Dim oFrm As New frmSaleByMFG
            oFrm.ShowDialog()
            oFrm.Dispose()
            oFrm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
        ' Activate sits after the Try block, so the MDI parent regains activation both after a
        ' normal close and after an error message.
        Me.Activate()
    End Sub

    Private Sub TasksToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Try
            Dim oFrm As New frmTasks
            oFrm.ShowDialog()
            oFrm.Dispose()
            oFrm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
        Me.Activate()
    End Sub

    Private Sub MFGWiseItemWiseSalesSummaryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MFGWiseItemWiseSalesSummaryToolStripMenuItem.Click
        Try
            Dim oFrm As New frmRouteWiseSaleMfgItem
            oFrm.ShowDialog()
            oFrm.Dispose()
            oFrm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
        Me.Activate()
    End Sub

    Private Sub ScreenOptionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ScreenOptionToolStripMenuItem.Click
        Try
            Dim x As New frmScreenOption
            x.ShowDialog()
            x.Dispose()
            x = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        Finally
            GC.Collect()
        End Try
        Me.Activate()
    End Sub

    Private Sub ViewOptionsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewOptionsToolStripMenuItem.Click
        ' No form is created here. ViewSystemProperties is given False, and no exception handling
        ' wraps the call.
        HisabSys.ZENVAREX.Dialog.ViewSystemProperties(False)
    End Sub

    Private Sub StockTransferToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StockTransferToolStripMenuItem.Click
        ' Stock transfer opens only when Confidential_PWDs.txt exists in the BIN folder. Otherwise
        ' the trial message is shown and nothing else runs.
        If System.IO.File.Exists(Master.BINPath & "Confidential_PWDs.txt") Then
            Try
                Dim o As New frmStockTransfer
                o.ShowDialog()
                o.Dispose()
                o = Nothing
            Catch ex As Exception
                HisabSys.MyError.ViewSingle(ex, Nothing)
            Finally
                GC.Collect()
            End Try
            Me.Activate()
        Else
            System.Windows.Forms.MessageBox.Show("This is trial for developer only")
        End If
    End Sub


    Private Sub ReserialToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReserialToolStripMenuItem.Click
        Try
            Dim obj As New ReSerial
            obj.ShowDialog()
            obj.Dispose()
            obj = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
        Me.Activate()
    End Sub

    ''' <summary>
    ''' The trial balance takes a single date argument. Periodx fills d1 and d2 by reference over
    ''' the OpenToClose span, and only the end date d2 is added to args.
    ''' </summary>
    Private Sub TrialBalanceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TrialBalanceToolStripMenuItem.Click
        Dim o As sCrystalAttribs
        o = New sCrystalAttribs
        o.SetDefault()
        o.WinTitle = "Trial Balance"
        With o
            .DisplayGroupTree = False
            .ShowGroupTreeButton = False
        End With

        Dim d1, d2 As Date
        Dim args As New ArrayList
        ZENVAREX.DialogTo.Periodx(d1, d2, ePeriodSpan.OpenToClose, eSpanRestrict.NoRestrict, True)
        args.Add(d2)
        HisabSAP.Reports.Preview("TrialBalance.rpt", o, "", args)
        Me.Focus()
    End Sub

    Private Sub GSTReportsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GSTReportsToolStripMenuItem.Click
        Dim F As New frmGSTreports
        F.ShowDialog()
        F.Dispose()
        F = Nothing
    End Sub

    Private Sub ToolStripMenuUpdateCatalog_Click(sender As Object, e As EventArgs) Handles ToolStripMenuUpdateCatalog.Click
        HisabSys.DataMaster.oSQL.DDL.MetaData.Catalog.UpdateIntelligent()
    End Sub

    Private Sub ToolStripMenuUpdateData_Click(sender As Object, e As EventArgs) Handles ToolStripMenuUpdateData.Click
        ' When the company master is flagged EmptyCo, ModifyStructure runs with an empty name and
        ' False. Otherwise UpgradeCompanyDatabase runs for the current company.
        If SystemData.Company.Master.EmptyCo Then
            DataMaster.oSQL.DDL.MetaData.Catalog.ModifyStructure("", False)
        Else
            DataMaster.oSQL.DDL.MetaData.Catalog.UpgradeCompanyDatabase()
        End If
    End Sub

    Private Sub PeriodicSalesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PeriodicSalesToolStripMenuItem.Click
        Dim d1, d2 As Date
        Try
            ' Both dates from the DefaultToDefault span are passed, start first and end second, so
            ' SalesRegister.rpt receives them in that order.
            ZENVAREX.DialogTo.Periodx(d1, d2, ePeriodSpan.DefaultToDefault, eSpanRestrict.NoRestrict, True)
            Dim args As New ArrayList
            args.Add(d1)
            args.Add(d2)
            Dim CrParam As sCrystalAttribs
            CrParam = New sCrystalAttribs
            CrParam.SetDefault()
            CrParam.WinTitle = "Sales Register"
            With CrParam
                .DisplayGroupTree = False
                .ShowGroupTreeButton = False
            End With

            HisabSAP.Reports.Preview("SalesRegister.rpt", CrParam, "", args)
            Me.Focus()
        Catch Ex As Exception
            MyError.ViewSingle(Ex, Nothing)
        End Try
    End Sub

    Private Sub PeriodicPurchaseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PeriodicPurchaseToolStripMenuItem.Click
        Dim d1, d2 As Date
        Try
            ' Same flow as the sales register: start and end dates in that order, with
            ' PurchaseRegister.rpt as the target.
            ZENVAREX.DialogTo.Periodx(d1, d2, ePeriodSpan.DefaultToDefault, eSpanRestrict.NoRestrict, True)
            Dim args As New ArrayList
            args.Add(d1)
            args.Add(d2)
            Dim CrParam As sCrystalAttribs
            CrParam = New sCrystalAttribs
            CrParam.SetDefault()
            CrParam.WinTitle = "Purchase Register"
            With CrParam
                .DisplayGroupTree = False
                .ShowGroupTreeButton = False
            End With

            HisabSAP.Reports.Preview("PurchaseRegister.rpt", CrParam, "", args)
            Me.Focus()
        Catch Ex As Exception
            MyError.ViewSingle(Ex, Nothing)
        End Try
    End Sub

    Private Sub DrugTypeWiseSalesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DrugTypeWiseSalesToolStripMenuItem.Click
        Try
            Dim obj As New frmSaleByDrugType
            obj.ShowDialog()
            obj.Dispose()
            obj = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' There is no Handles clause. The refresh has three steps: add a row for each non-ledger item
    ''' (is_ledger&lt;&gt;2) missing from ItemDetails, delete rows whose item is absent or is a
    ''' ledger, then give each remaining row the date and rates of its latest Purchase or OpenStock
    ''' entry.
    ''' </summary>
    Private Sub UpdateLastSalePurchaseRateToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Try
            ' The wait form stays up across the insert, the delete and the whole per-item loop,
            ' which runs one query and one procedure call per item.
            Me.SplashScreenManager1.ShowWaitForm()
            ' The target database name is "hisab" plus the current company code. For example,
            ' code 3 gives hisab3, and the two statements below address hisab3.dbo tables.
            Dim dbname As String = "hisab" & SystemData.Company.Master.CurCode.ToString
            Dim Qry As String = ""
            Qry = "INSERT INTO " & dbname & ".dbo.ItemDetails(itemGUID) SELECT itemGUID FROM " & dbname & ".dbo.items WHERE is_ledger<>2 and itemGUID not in (select itemGUID from " & dbname & ".dbo.ItemDetails )"
            ' The NOT IN test leaves items that already have an ItemDetails row alone, so
            ' rerunning this step adds nothing for them.
            DataMaster.oSQL.Run.NonQuery(Qry)
            ' The delete runs after the insert. Afterwards every non-ledger item has a row, and no
            ' row is left for a ledger or missing item.
            DataMaster.oSQL.Run.NonQuery("delete " & dbname & ".dbo.ItemDetails where itemGUID not in (select itemGUID from " & dbname & ".dbo.items where is_ledger<>2)")

            Dim dtItems As New DataTable
            Dim dtPurchase As New DataTable
            Dim itemGUID As String = ""
            ' This query names ItemDetails without a database prefix. It depends on the
            ' connection's current database being the same hisab database the two statements above
            ' addressed.
            dtItems = DataMaster.oSQL.openQuery("SELECT itemGUID FROM ItemDetails")
            If dtItems.Rows.Count > 0 Then
                For i As Integer = 0 To dtItems.Rows.Count - 1
                    itemGUID = dtItems.Rows(i)("itemGUID")
                    ' Ordering by journal_dt descending and then hID descending picks the last
                    ' entry on the latest date. For example, two purchases on the same latest day
                    ' with hID 40 and 41 yield the hID 41 row.
                    Qry = "select top 1 journal_dt,ItemGUID,mrpall,billRate,LotPercent,TradeRate from ItemLedger where ItemGUID=" & itemGUID.ToSave & " and (entryScreen='Purchase' or entryScreen='OpenStock') order by journal_dt desc,hID desc"
                    dtPurchase = DataMaster.oSQL.openQuery(Qry)
                    Qry = ""
                    ' Items with no purchase or opening-stock entry are skipped, so their
                    ' ItemDetails row keeps the values it already had.
                    If dtPurchase.Rows.Count > 0 Then
                        Dim LastReceive As Date = dtPurchase.Rows(0)("journal_dt")
                        Dim LastPurRate As Decimal = dtPurchase.Rows(0)("billRate")
                        Dim LastIdisPer As Decimal = dtPurchase.Rows(0)("LotPercent")
                        Dim LastTradeRate As Decimal = dtPurchase.Rows(0)("TradeRate")
                        Dim LastMRP As Decimal = dtPurchase.Rows(0)("mrpall")
                        ' After the call, the code reads positions 0 and 2 of this list as a
                        ' success flag and a message. The six parameters below are appended to it.
                        Dim oParams As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection
                        Dim param1 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ItemGUID", SqlDbType.Char, itemGUID)
                        ' The receipt date goes as NVarChar long-date text and the rates as
                        ' decimal strings, both formatted by the current culture, so the procedure
                        ' receives culture-dependent text.
                        Dim param2 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@LastReceive", SqlDbType.NVarChar, LastReceive.ToLongDateString)
                        Dim param3 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@LastPurchaseRate", SqlDbType.Decimal, LastPurRate.ToString)
                        Dim param5 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@LastTradeRate", SqlDbType.Decimal, LastTradeRate.ToString)
                        Dim param4 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@LastMRP", SqlDbType.Decimal, LastMRP.ToString)
                        Dim param6 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@LastIdisPer", SqlDbType.Decimal, LastIdisPer.ToString)
                        oParams.Add(param1)
                        oParams.Add(param2)
                        oParams.Add(param3)
                        ' param5 (trade rate) is added before param4 (MRP). The list order is
                        ' ItemGUID, LastReceive, LastPurchaseRate, LastTradeRate, LastMRP,
                        ' LastIdisPer.
                        oParams.Add(param5)
                        oParams.Add(param4)
                        oParams.Add(param6)
                        DataMaster.oSQL.Paramertic.RunStored("usp_UpdateLastPurchaseatItemDetails", oParams)
                        ' When the first list entry comes back False, the value of the third entry
                        ' is shown in a message box. The loop then goes on with the next item
                        ' either way.
                        If oParams.Item(0).SqlValue = False Then
                            MessageBox.Show(oParams.Item(2).Value.ToString)
                        Else

                        End If
                    End If
                Next
            End If
            Me.SplashScreenManager1.CloseWaitForm()
            ' This message appears after the loop ends, even if some items produced a message at
            ' the step above.
            MessageBox.Show("Completed Successfully")
            dtItems.Dispose()
            dtPurchase.Dispose()
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub mnuPreviousCompany_Click(sender As Object, e As EventArgs) Handles mnuPreviousCompany.Click
        Try
            Dim frm As New frmPreviousCompany
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub ImportPurchaseBillToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportPurchaseBillToolStripMenuItem.Click
        Try
            Dim F As New ImportPurchaseBill
            F.ShowDialog()
            F.Dispose()
            F = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        Finally
            GC.Collect()
        End Try
    End Sub


    Private Sub mnuImportFromOldEba_Click(sender As Object, e As EventArgs)
        Try
            Dim F As New frmImportFromOldEBA
            F.ShowDialog()
            F.Dispose()
            F = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub QueryAnaliserToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QueryAnaliserToolStripMenuItem.Click
        Try
            Dim F As New QueryAnaliser
            F.ShowDialog()
            F.Dispose()
            F = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub PrintCombinedLedgerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintCombinedLedgerToolStripMenuItem.Click
        Try
            Dim F As New PrintCombindLedger
            F.ShowDialog()
            F.Dispose()
            F = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub ToolStripMenuItemNewTransaction_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim F As New frmImportNewTransaction
            F.ShowDialog()
            F.Dispose()
            F = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub PatientToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PatientToolStripMenuItem.Click
        Try
            Dim F As New frmPatient
            F.ShowDialog()
            F.Dispose()
            F = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub DischargeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DischargeToolStripMenuItem.Click
        Try
            Dim f As New frmDischarge
            f.ShowDialog()
            f.Dispose()
            f = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub ExpiryAnalysisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExpiryAnalysisToolStripMenuItem.Click
        Try
            Dim frm As New frmFillExpiry
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The dialog is disposed before myPassword is read, so myPassword must hold its value
    ''' independently of the disposed form's controls. Any other text shows the message and leaves
    ''' before the period dialog opens.
    ''' </summary>
    Private Sub PeriodicChangeOfDiscountToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PeriodicChangeOfDiscountToolStripMenuItem.Click
        Dim d1, d2 As Date
        Try
            Dim FF As New frmPasswordCheck
            FF.ShowDialog()
            FF.Dispose()
            If FF.myPassword = "<ADMIN_PASSWORD>" Then
                ZENVAREX.DialogTo.Periodx(d1, d2, ePeriodSpan.DefaultToDefault, eSpanRestrict.NoRestrict, True)
            Else
                MessageBox.Show("Wrong password")
                Exit Sub
            End If
            ' The dates round-trip through the server. Each is written with the local ToString
            ' form, read by CONVERT with style 3 (day/month/year), and returned as style 120 text
            ' beginning with year-month-day. For example, if ToString renders the first of April
            ' as 01/04/..., style 3 reads day 1 and month 4, and the result starts 2025-04-01 for
            ' that year.
            Dim qry As String = "SELECT CONVERT(CHAR(19), CONVERT(DATE, '" & d1.ToString & "', 3), 120) as d1, CONVERT(CHAR(19), CONVERT(DATE, '" & d2.ToString & "', 3), 120) as d2"
            Dim dt = DataMaster.oSQL.openQuery(qry)
            Dim F As New frmSaleBills
            ' The SELECT has no FROM clause, so it returns exactly one row, and row 0 is always
            ' present to supply DateFrom and DateTo.
            F.DateFrom = dt.Rows(0)("d1")
            F.DateTo = dt.Rows(0)("d2")
            F.ShowDialog()
            F.Dispose()
            Me.Focus()
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub SaleBillWiseProfitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaleBillWiseProfitToolStripMenuItem.Click
        Try
            Dim o As New frmSalesProfit
            o.ShowDialog()
            o.Dispose()
            o = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the discount handler, with a different password and the purchase-return
    ''' adjustment form as the target.
    ''' </summary>
    Private Sub ChangeLampsumChangeInPReturnToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChangeLampsumChangeInPReturnToolStripMenuItem.Click
        Dim d1, d2 As Date
        Try
            Dim FF As New frmPasswordCheck
            FF.ShowDialog()
            FF.Dispose()
            If FF.myPassword = "<SUPPORT_PASSWORD>" Then
                ZENVAREX.DialogTo.Periodx(d1, d2, ePeriodSpan.DefaultToDefault, eSpanRestrict.NoRestrict, True)
            Else
                MessageBox.Show("Wrong password")
                Exit Sub
            End If
            ' Same conversion as in the discount handler: local ToString text read with style 3
            ' and returned as style 120 text for the form's date properties.
            Dim qry As String = "SELECT CONVERT(CHAR(19), CONVERT(DATE, '" & d1.ToString & "', 3), 120) as d1, CONVERT(CHAR(19), CONVERT(DATE, '" & d2.ToString & "', 3), 120) as d2"
            Dim dt = DataMaster.oSQL.openQuery(qry)
            Dim F As New frmPReturnAdjustmant
            F.DateFrom = dt.Rows(0)("d1")
            F.DateTo = dt.Rows(0)("d2")
            F.ShowDialog()
            F.Dispose()
            Me.Focus()
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub ExpiryAdjustAtATimeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExpiryAdjustAtATimeToolStripMenuItem.Click
        Try
            Dim FF As New frmPasswordCheck
            FF.ShowDialog()
            FF.Dispose()
            ' The Then branch is empty. A matching password falls through to open the expiry
            ' adjustment form, and any other value shows the message and exits.
            If FF.myPassword = "<SUPPORT_PASSWORD>" Then
            Else
                MessageBox.Show("Wrong password")
                Exit Sub
            End If
            Dim obj As New frmExpiryAdjustmant
            obj.ShowDialog()
            obj.Dispose()
            Me.Focus()
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try

    End Sub
End Class
End Namespace
