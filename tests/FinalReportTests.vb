Imports NUnit.Framework
Imports HisabSys
Imports HisabSys.DataMaster

''' <summary>The reports and utilities that need figures, over a company whose data a user made through the program's
''' own forms: a unit, two items (GST 12 % and 18 %), a supplier and a customer, a purchase and a sale of both items, a
''' payment to the supplier and a receipt from the customer; beside it a second company with a receipt of its own. Each
''' job is run from the main window's menu handler (the hidden ones' too), as EntryTests runs the entry jobs.</summary>
<TestFixture>
Public Class FinalReportTests
    Private Shared Co, Co2 As String, Main As HisabGST.aMDIParent_SQL
    Private Shared ReadOnly Said As List(Of String) = EntryTests.Said

    Private Shared Sub Menu(handler As String, drive As Dictionary(Of String, Action(Of Form)))
        EntryTests.Menu(handler, drive)
    End Sub

    Private Shared Function Ctl(Of T As Control)(f As Form, name As String) As T
        Return EntryTests.Ctl(Of T)(f, name)
    End Function

    ''' <summary>Each time a list window opens, the next of the names is picked in it.</summary>
    Private Shared Function Rows(ParamArray names As String()) As Action(Of Form)
        Dim q As New Queue(Of String)(names)
        Return Sub(l) EntryTests.Row(l, "nm", q.Dequeue())
    End Function

    Private Shared Sub Item(name As String, hsn As String, rate As String)
        Menu("ItemsProductsToolStripMenuItem_Click_1", New Dictionary(Of String, Action(Of Form)) From {
             {"frmItems1", Sub(f)
                               EntryTests.Click(f, "btnAdd")
                               EntryTests.Type(f, "txtNM", name)
                               EntryTests.Type(f, "txtHSN", hsn)
                               EntryTests.Pick(f, "cboUnit", "PCS")
                               Dim c = Ctl(Of ComboBox)(f, "cboTaxType")
                               c.SelectedIndex = c.Items.Cast(Of Object).ToList.FindIndex(Function(i) c.GetItemText(i).Contains(rate))
                               EntryTests.Click(f, "btnEdit")
                           End Sub}})
    End Sub

    ''' <summary>A supplier or customer of West Bengal (the company's state) with its GSTIN.</summary>
    Private Shared Function Party(name As String, gstn As String) As Action(Of Form)
        Return Sub(f)
                   EntryTests.Click(f, "btnAdd")
                   EntryTests.Type(f, "txtNM", name)
                   EntryTests.Type(f, "TxtAddress", "Kolkata")
                   EntryTests.Type(f, "txtGSTN", gstn)
                   Ctl(Of ComboBox)(f, "cboState").SelectedValue = 19
                   EntryTests.Click(f, "btnEdit")
               End Sub
    End Function

    ''' <summary>The lines of an entry's details window: for each, Add (which opens the item list), quantity, rate, Save.</summary>
    Private Shared Function Lines(ParamArray qtyRate As String()) As Action(Of Form)
        Return Sub(f)
                   For i = 0 To qtyRate.Length - 1 Step 2
                       EntryTests.Click(f, "btnAdd")
                       EntryTests.Type(f, "txtQty", qtyRate(i))
                       EntryTests.Type(f, "txtBillRate", qtyRate(i + 1))
                       If f.GetType.Name = "frmPurTranWholesaleGST" Then
                           EntryTests.Type(f, "txtTradeRate", qtyRate(i + 1))
                           EntryTests.Type(f, "txtMrpAll", CStr(CDec(qtyRate(i + 1)) * 2))
                           CType(Ctl(Of Control)(f, "dtExpDt"), Object).Value = New Date(2027, 12, 31)
                       End If
                       EntryTests.Click(f, "btnEdit")
                   Next
               End Sub
    End Function

    ''' <summary>A cash book voucher: Add, Dr account, Cr account, amount, Save.</summary>
    Private Shared Function Voucher(dr As String, cr As String, amount As Decimal) As Action(Of Form)
        Return Sub(f)
                   EntryTests.Click(f, "btnAdd")
                   EntryTests.Pick(f, "cboDrAc", dr)
                   EntryTests.Pick(f, "cboCrAc", cr)
                   EntryTests.Type(f, "txtDrAmt", amount.ToString)
                   EntryTests.Click(f, "btnEdit")
               End Sub
    End Function

    <OneTimeSetUp>
    Public Shared Sub MakeCompanyData()
        Co2 = TestMain.Open("Branch Traders")
        TestMain.LogIn()
        Main = New HisabGST.aMDIParent_SQL
        EntryTests.Main = Main
        Menu("ReceiptToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {{"CashbookReceiveNew", Voucher("Cash", "Customer", 250D)}})
        Co = TestCompany.Open("Final Report Traders")
        IO.Directory.CreateDirectory(SystemData.Master.HisabHome & "Reports\EXPORTS") ' as the build ships it beside HisabGST.exe
        Menu("SimpleToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"Units_Simple", Sub(f)
                                  EntryTests.Click(f, "btnAdd")
                                  EntryTests.Type(f, "txtNM", "Pieces")
                                  EntryTests.Type(f, "txtSymbol", "PCS")
                                  EntryTests.Click(f, "btnEdit")
                              End Sub}})
        Item("Widget A", "8471", "12%")
        Item("Gadget B", "8517", "18%")
        Menu("ToolStripMenuItemSupplier_Click", New Dictionary(Of String, Action(Of Form)) From {{"frmVendor", Party("Sun Suppliers", "19AAACS1234A1Z5")}})
        Menu("ToolStripMenuItemCustomer_Click", New Dictionary(Of String, Action(Of Form)) From {{"frmCustomer", Party("Moon Retail", "19AABCM5678B1Z2")}})
        Menu("PurchaseRegisterToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"VendorList", Rows("Sun Suppliers")},
             {"frmPurchaseMedicineWholesale", Sub(f)
                                                  EntryTests.Click(f, "btnAdd")
                                                  Ctl(Of Control)(f, "dtJournalDt").Focus() ' the supplier list opens as the date is left
                                                  EntryTests.Type(f, "txtVouNum", "P-1")
                                                  EntryTests.Click(f, "btnEdit")
                                                  EntryTests.Click(f, "btnOpenDetails")
                                              End Sub},
             {"frmItemListGrid", Rows("Widget A", "Gadget B")},
             {"frmPurTranWholesaleGST", Lines("10", "100", "5", "200")}})
        Menu("SalesRegisterToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"SalesGST", Sub(f)
                              EntryTests.Click(f, "btnAdd") ' the customer list opens as the date is left
                              EntryTests.Pick(f, "cboCrAc", "Moon Retail")
                              EntryTests.Click(f, "btnEdit")
                              EntryTests.Click(f, "btnOpenDetails")
                          End Sub},
             {"CustomerListRoute", Rows("Moon Retail")},
             {"frmItemListsStockGrid", Rows("Widget A", "Gadget B")},
             {"frmLOOKList", AddressOf EntryTests.Batch},
             {"GaldatecGST", Lines("4", "150", "2", "300")}})
        Menu("PaymentToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {{"CashbookPaymentNew", Voucher("Sun Suppliers", "Cash", 500D)},
             {"frmPayableAccountsList", Sub(l) EntryTests.Choose(l, "AccountsList", "Sun Suppliers")}})
        Menu("ReceiptToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {{"CashbookReceiveNew", Voucher("Cash", "Moon Retail", 300D)}})
        Assert.AreEqual(8, oSQL.Run.GetValue("SELECT COUNT(*) FROM journal"))
    End Sub

    <OneTimeTearDown>
    Public Shared Sub DeleteCompanies()
        TestMain.Close(Co, Main) : Co = Nothing
        TestCompany.Delete(Co2) : Co2 = Nothing
    End Sub

    ''' <summary>The period window answered with the dates it offers.</summary>
    Private Shared Sub Period(f As Form)
        EntryTests.Click(f, "btnOK")
    End Sub

    ''' <summary>The rows of a WinTable preview (frmPRINT_PREVIEW), each its cells' texts joined by |.</summary>
    Private Shared Function Table(p As Form) As List(Of String)
        Dim printer = p.GetType.GetField("pdPRINTER", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(p)
        Dim rows = CType(printer.GetType.GetField("pdDocuTable", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(printer), List(Of Reports.tDocuTbl))
        Return rows.Select(Function(r) If(r.Cols.Count = 0, r.Text, String.Join("|", r.Cols.Select(Function(c) c.Text.Trim)))).ToList()
    End Function

    ''' <summary>A report viewer's report name and parameter values, joined by commas.</summary>
    Private Shared Function Report(v As Form) As String
        Dim d = CType(CType(v, HisabSAP.frmCRYSTAL_SAP_VIEWER).ViewerRef1.ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument)
        Return String.Join(",", d.DataDefinition.ParameterFields.Cast(Of CrystalDecisions.CrystalReports.Engine.ParameterFieldDefinition).Select(Function(x) CStr(x.CurrentValues.Cast(Of CrystalDecisions.Shared.ParameterDiscreteValue).Single.Value)).Prepend(CType(v, HisabSAP.frmCRYSTAL_SAP_VIEWER).myReportName))
    End Function

    ''' <summary>The report viewers a menu job left open (it shows them, not as dialogs); closed.</summary>
    Private Shared Function Viewers() As List(Of String)
        Dim open = Application.OpenForms.OfType(Of HisabSAP.frmCRYSTAL_SAP_VIEWER).ToList(), shown = open.Select(AddressOf Report).ToList()
        open.ForEach(Sub(v) v.Dispose())
        Return shown
    End Function

    ''' <summary>Raises a control's event as the user's mouse or key does (its protected On... method).</summary>
    Private Shared Sub Raise(c As Control, name As String, e As EventArgs)
        c.GetType.GetMethod("On" & name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {e.GetType}, Nothing).Invoke(c, {e})
    End Sub

    ''' <summary>A form's grid's rows (its DataTable, or a BindingSource's), each its values joined by |.</summary>
    Private Shared Function Listed(f As Form, grid As String) As String()
        Dim source = CType(Ctl(Of Control)(f, grid), Object).DataSource
        Dim t = If(TypeOf source Is BindingSource, CType(CType(source, BindingSource).DataSource, DataTable), CType(source, DataTable))
        Return t.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) If(TypeOf v Is Date, CDate(v).ToString("dd-MM-yyyy"), CStr(v).Trim)))).ToArray()
    End Function

    ' Print-level > Final Reports > Trial Balance (a hidden menu): the period's end goes to the trial balance report.
    <Test>
    Public Sub TrialBalanceReportGetsThePeriodEnd()
        Menu("TrialBalanceToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {{"frmPERIODx", AddressOf Period}})
        Assert.AreEqual({"TrialBalance.rpt,31-03-2025"}, Viewers())
    End Sub

    ' Final Reports > Profit & Loss and Balance Sheet for the company's year: the WinTable preview's rows with the
    ' trading account (purchase, sales, closing stock at cost, gross profit), the net profit and the balance sheet's
    ' sides, which agree with the vouchers.
    <TestCase("ProfitLossToolStripMenuItem_Click", "Purchase Accounts||2000.00||Sales||1200.00", "Gross Profit c/o||400.00||Closing Stock||1200.00", "Net Profit c/o||400.00||Gross Profit b/f||400.00")>
    <TestCase("BalanceSheetToolStripMenuItem_Click", "Current Liabilities||1500.00|||Current Assets||1900.00", "Sundry Creditors|1500.00||||Closing Stock|1200.00|", "Profit & Loss Current||400.00|||Sundry Debtors|900.00|", "|||||Cash-in-hand|-200.00|", "Total||1900.00|||Total||1900.00")>
    Public Sub FinalReportShowsTheYearsFigures(handler As String, ParamArray rows As String())
        Dim shown As List(Of String) = Nothing
        Menu(handler, New Dictionary(Of String, Action(Of Form)) From {{"frmPERIODx", AddressOf Period}, {"frmPRINT_PREVIEW", Sub(p) shown = Table(p)}})
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Assert.IsEmpty(rows.Except(shown), String.Join(vbLf, shown))
    End Sub

    ' Print-level > Multiple Bill Print and Purchase wise Sales for the day of the bills: Find with no party chosen lists
    ' the day's sale (the e-mail filter off) or purchase; the bill picked is printed as its GST invoice, or the report
    ' of the sales against the purchase is shown for its voucher.
    <TestCase("MultipleBillPrintToolStripMenuItem_Click", "frmMultiSaleBills", "31-03-2025|1|1200|Moon Retail|Kolkata|3")>
    <TestCase("PurchaseWiseSalesToolStripMenuItem_Click", "frmMultiPurchaseBills", "31-03-2025|P-1|2000|Sun Suppliers|Kolkata|1", "repoSalesPerPurchase.rpt,1")>
    Public Sub BillsOfThePeriodAreListedAndPrinted(handler As String, form As String, bill As String, Optional viewer As String = Nothing)
        Dim rows As String() = Nothing, shown As New List(Of String)
        Menu(handler, New Dictionary(Of String, Action(Of Form)) From {{"frmPERIODx", AddressOf Period}, {"frmCRYSTAL_SAP_VIEWER", Sub(v) shown.Add(Report(v))},
             {form, Sub(f)
                        For Each c In f.Controls.Find("ChkFilterValidEmail", True).OfType(Of CheckBox) : c.Checked = False : Next
                        EntryTests.Click(f, "btnFind")
                        rows = Listed(f, "GridControl1")
                        CObj(f.GetType.GetProperty("GridView1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)).SelectRow(0)
                        EntryTests.Click(f, "btnPrint")
                    End Sub}})
        Assert.AreEqual({"Completed"}, Said)
        Assert.AreEqual({bill}, rows)
        Assert.AreEqual(If(viewer Is Nothing, {}, {viewer}), shown)
    End Sub

    ' Print-level > Batch Search: the item, its batch and the batch's purchase line opened in its details window, whose
    ' Open Entry Screen (a hidden button, run by its handler) tells the voucher.
    <Test>
    Public Sub BatchSearchFindsThePurchaseOfTheBatch()
        Dim lines As String() = Nothing, details As String = ""
        Menu("BatchSearchToolStripMenuItem1_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmBatchSearchNew", Sub(f)
                                       Dim items = Ctl(Of ListBox)(f, "ItemList1")
                                       items.SelectedIndex = items.FindStringExact("Widget A")
                                       Raise(items, "DoubleClick", EventArgs.Empty)
                                       Dim batches = Ctl(Of ListBox)(f, "BatchList1")
                                       batches.SelectedIndex = 0
                                       Raise(batches, "DoubleClick", EventArgs.Empty)
                                       Dim g = Ctl(Of DataGridView)(f, "DataGridView1")
                                       lines = g.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Take(5).Select(Function(c) c.FormattedValue))).ToArray()
                                       g.CurrentCell = g.Rows(0).Cells(0)
                                       Raise(g, "KeyPress", New KeyPressEventArgs(ChrW(Keys.Enter)))
                                   End Sub},
             {"BatchSearchDetails", Sub(f)
                                        details = Ctl(Of Control)(f, "txtProductName").Text & "|" & Ctl(Of Control)(f, "txtQty").Text & "|" & Ctl(Of Control)(f, "txtBillRate").Text
                                        f.GetType.GetMethod("btnOpenBatchDetails_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty})
                                    End Sub}})
        Assert.AreEqual({"31-03-2025|P-1|Sun Suppliers|10.0000|1", "31-03-2025|1|Moon Retail|4.0000|0"}, lines)
        Assert.AreEqual("Widget A|10.0|100.00", details)
        Assert.AreEqual({"It is Purchase Voucher No : P-1"}, Said)
    End Sub

    ' Utility > Expiry Analysis: the stock that expires within the days asked (both items' batches, at their MRP) is
    ' listed with its purchase, and Export to Excel writes it through Excel to the file the user saves.
    <Test>
    Public Sub ExpiryAnalysisListsAndExportsTheStock()
        Dim rows As String() = Nothing
        Menu("ExpiryAnalysisToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmFillExpiry", Sub(f)
                                   EntryTests.Type(f, "txtDays", "1000")
                                   EntryTests.Click(f, "btnFillItems")
                                   rows = Listed(f, "dgvExpiryStock")
                                   EntryTests.Click(f, "btnSaveDetails")
                               End Sub},
             {"DialogForm", Sub(d) ' the file window: Save, which closes it as its loop comes back (no Esc after)
                                d.AcceptButton.PerformClick()
                                d.CancelButton = Nothing
                            End Sub}})
        Assert.AreEqual({"Completed"}, Said)
        Assert.AreEqual({"Gadget B|.|400|01-12-2027|3|31-03-2025|P-1|Sun Suppliers", "Widget A|.|200|01-12-2027|6|31-03-2025|P-1|Sun Suppliers"}, rows)
        Dim file = IO.File.ReadAllLines(SystemData.Master.ExportsPath & "Expiry.xlsx")
        Assert.AreEqual({"ItemName", "Batch", "MRP", "Expiry", "Qty", "BillDt", "Invoice", "Supplier"}, file(0).Split(ControlChars.Tab))
        Assert.AreEqual({"Gadget B", "Widget A"}, file.Skip(1).Select(Function(l) l.Split(ControlChars.Tab)(0)))
    End Sub

    ' Print-level > Multicompany Ledger: the customer's ledger in this company (the sale and the receipt) and the
    ' template customer's in the other company (its receipt), together.
    <Test>
    Public Sub MulticompanyLedgerJoinsTheCompaniesLedgers()
        Dim rows As String() = Nothing
        Menu("MulticompanyLedgerToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmCombindAccountsAnalysis", Sub(f)
                                                EntryTests.Type(f, "CompID1", Co)
                                                EntryTests.Type(f, "AccID1", "102")
                                                EntryTests.Type(f, "CompID2", Co2)
                                                EntryTests.Type(f, "AccID2", "35")
                                                EntryTests.Click(f, "btnSearch")
                                                rows = Listed(f, "GridControl1")
                                            End Sub}})
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Assert.AreEqual({"31-03-2025|1|Moon Retail|Sales Accounts|1200", "31-03-2025|1|Moon Retail|Cash|-300", "31-03-2025|1|Customer|Cash|-250"}, rows)
    End Sub

    ''' <summary>Runs work as EntryTests.Menu runs a menu handler: each window named in drive is worked once shown, then
    ''' closed; a message box is answered Yes where it asks (else closed), a frmMSG with its first button, their texts
    ''' kept in Said.</summary>
    Private Shared Sub Run(work As Action, drive As Dictionary(Of String, Action(Of Form)))
        Said.Clear()
        Dim failed = FormsTests.WithWatch(work, Nothing,
            Function(f)
                Dim text = BoxText(f)
                If text IsNot Nothing Then
                    Said.Add(text)
                    Dim yes = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes")
                    f.Later(If(yes Is Nothing, New MethodInvoker(AddressOf f.Close), New MethodInvoker(AddressOf yes.PerformClick)))
                ElseIf f.GetType.Name = "frmMSG" Then
                    Said.Add(f.Controls.Find("Label1", True)(0).Text)
                    f.ClickLater("btnOK")
                ElseIf drive.ContainsKey(f.GetType.Name) Then
                    f.Later(New MethodInvoker(Sub()
                                                  drive(f.GetType.Name)(f)
                                                  If f.Visible Then f.Close()
                                              End Sub))
                Else
                    Return False
                End If
                Return True
            End Function)
        Assert.IsEmpty(failed, String.Join(vbLf, failed) & vbLf & String.Join(vbLf, Said))
    End Sub

    Private Shared Sub Link(f As Form, name As String)
        Dim l = Ctl(Of LinkLabel)(f, name)
        Raise(l, "LinkClicked", New LinkLabelLinkClickedEventArgs(l.Links(0)))
    End Sub

    ' The power-user console (job 4) and SQL Server maintenance (job 5), behind their gate: with the super-user file the
    ' code looks for ("G:\A_SUPER_USER\su.txt": under Mono a name in the current folder) a login in group Developer is a
    ' power user, and the start's company step shows the console. Each link opens its tool: the maintenance compares this
    ' company with the other (no table absent or different), finds items already there, removes and copies it with its
    ' rows and opens the table compare; the catalog is updated from its backup; the application server, the system info,
    ' the structure compare and the property view open.
    <Test>
    Public Sub PowerUserConsoleOpensItsToolsBehindTheSuperUserFile()
        Const SuperUser = "G:\A_SUPER_USER\su.txt"
        IO.File.WriteAllText("su.tmp", "") : IO.File.Move("su.tmp", SuperUser) ' File.Move keeps the name as File.Exists reads it
        Dim seen As New List(Of String), Options = GetType(SystemData.Options).GetProperties(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        Try
            Dim failed = FormsTests.WithWatch(Sub() Options.First(Function(p) p.Name = "SupportLogin").SetValue(Nothing, True, {"<security-code>"}), Nothing,
                Function(f)
                    If f.GetType.Name <> "frmLOGIN" Then Return False
                    f.Controls.Find("txtUSR_NM1", True)(0).Text = "dev"
                    CType(f.Controls.Find("cboGRP1", True)(0), ComboBox).SelectedIndex = 2 ' Developer
                    f.ClickLater("btnOK1")
                    Return True
                End Function)
            Assert.IsEmpty(failed, String.Join(vbLf, failed))
            Run(Sub() Options.First(Function(p) p.Name = "SupportCompanyOpen" AndAlso p.GetIndexParameters.Length = 1).SetValue(Nothing, True, {"<security-code>"}),
                New Dictionary(Of String, Action(Of Form)) From {
                {"frmPowerUser", Sub(f)
                                     For Each l In {"LinkLabel1", "LinkLabel2", "LinkLabel4", "LinkLabel5", "LinkLabel6", "LinkLabel7"}
                                         Link(f, l)
                                     Next
                                     seen.Add(Ctl(Of Control)(f, "TxtBox1").Text.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).First(Function(x) x.StartsWith("DataCatalog")).Trim)
                                 End Sub},
                {"frmSqlServerMaintain", Sub(f)
                                             EntryTests.Type(f, "txtSourceDb", "hisab" & Co)
                                             EntryTests.Type(f, "txtTargetDb", "hisab" & Co2)
                                             EntryTests.Click(f, "btnMkMisMachList")
                                             seen.Add(Ctl(Of Control)(f, "txtOperation").Text.Split(ControlChars.Lf).Last())
                                             EntryTests.Type(f, "txtTableNm", "items")
                                             EntryTests.Click(f, "btnCopy")
                                             seen.Add(Ctl(Of Control)(f, "lblStatus").Text)
                                             EntryTests.Click(f, "btnCopyData")
                                             seen.Add(Ctl(Of Control)(f, "lblStatus").Text)
                                             EntryTests.Click(f, "btnTablesCompare")
                                         End Sub},
                {"frmTableCompare", Sub(f) seen.Add(f.GetType.Name & " " & Ctl(Of Control)(f, "Label16").Text)},
                {"frmAppServer", Sub(f) seen.Add(f.GetType.Name)},
                {"frmSystemDataView", Sub(f) seen.Add(f.GetType.Name)}})
        Finally
            IO.File.Move(SuperUser, "su.tmp") : IO.File.Delete("su.tmp")
            GetType(SystemData.Options).GetField("SupportCompanyOpen_v", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, False)
            TestMain.LogIn() ' admin again, no power user
        End Try
        Assert.AreEqual({"Absents = 0 + Miss-match = 0", "The target table: items already Present.", "Successfully copied table items From hisab" & Co & " To hisab" & Co2,
                         "frmTableCompare Source Database:[hisab" & Co & "]", "frmAppServer", "frmTableCompare Source Database:[hisab]", "frmSystemDataView", "DataCatalog = hisab"}, seen)
        Assert.AreEqual({"At target the table: items already Present." & vbCrLf & vbCrLf & "Removing first and then copy table from source ?", "Update DataCatalog from Bak", "Restoration completed successfully.", "Completed update DataCatalog."}, Said)
        Assert.AreEqual({"Gadget B", "Widget A"}, oSQL.openQuery("SELECT nm FROM [hisab" & Co2 & "].dbo.items ORDER BY nm").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
    End Sub
End Class

''' <summary>Utility > Import: the old programs' data brought into the open company, from source tables of the layout the
''' import code reads, made here as the old program left them.</summary>
<TestFixture>
Public Class OldDataImportTests
    Private Shared Co As String, Main As HisabGST.aMDIParent_SQL

    <OneTimeSetUp>
    Public Shared Sub OpenCompany()
        Co = TestMain.Open("Import Traders")
        TestMain.LogIn()
        Main = New HisabGST.aMDIParent_SQL
        EntryTests.Main = Main
    End Sub

    <OneTimeTearDown>
    Public Shared Sub DeleteCompany()
        TestMain.Close(Co, Main) : Co = Nothing
    End Sub

    ''' <summary>The staging tables old HISAB's data is loaded into, in the open company: a unit, a manufacturer, a
    ''' customer (with its details), another named as a template account, an item, its opening stock, a
    ''' manufacturer discount and a sale of the old year; all but the one left out.</summary>
    Private Shared Sub OldHisabTables(Optional without As String = "")
        Dim sql As New Dictionary(Of String, String) From {
            {"Units1", "SELECT hID, UnitName, UnitSymbol, UnitType, IsCompound, FirstUnit, ConversionRatio, SecondUnit INTO Units1 FROM Units WHERE 1 = 0;
                        INSERT INTO Units1 VALUES (901, 'Box', 'BOX', 'Simple', 0, 901, 1, 901)"},
            {"ListMaster1", "SELECT hID, underGroupID, nm, listValue INTO ListMaster1 FROM ListMaster WHERE 1 = 0;
                             INSERT INTO ListMaster1 VALUES (901, 3, 'Acme Pharma', 0)"},
            {"acclist1", "SELECT hID, nm, identifier, GSTN, GSTNDT, underGroupID, StateCode, is_ledger, PrimaryLavelID INTO acclist1 FROM acclist WHERE 1 = 0;
                          INSERT INTO acclist1 VALUES (901, 'Old Customer', 'Howrah', '19AAAAO1111A1Z1', NULL, 35, 19, 1, 35);
                          INSERT INTO acclist1 VALUES (902, 'Customer', 'Old town', '', NULL, 35, 19, 1, 35)"},
            {"accDetails1", "SELECT accID, id1, T4, N1, N2 INTO accDetails1 FROM accdetails WHERE 1 = 0;
                             INSERT INTO accDetails1 VALUES (901, 77, 'REG-9', 30, 5000)"},
            {"items1", "SELECT hID, nm, underGroupID, unitID, hsn, DrugType, mfgID, taxID, BinID, maintainBatch, is_ledger, PrimaryLavelID INTO items1 FROM items WHERE 1 = 0;
                        INSERT INTO items1 VALUES (901, 'Old Tonic', 2, 901, '3004', 'Syrup', 901, 43, 78, 1, 1, 2)"},
            {"ItemTran1", "SELECT * INTO ItemTran1 FROM ItemTran WHERE 1 = 0;
                           INSERT INTO ItemTran1 (hID, journalGUID, ItemID, batch, expdt, qty, freeqty, totqty, totSaleQty, billRate, prate, mrpall, TaxPercent, TaxAmt, NetRate, TaxableAmt, NetAmt, dr_side)
                           VALUES (901, 'bfa6b923-4e67-4b0c-9e3d-da592ddfca7d', 901, 'OB1', '2026-06-30', 12, 0, 12, 12, 50, 50, 118, 18, 0, 50, 600, 600, 1)"},
            {"disc_rt1", "CREATE TABLE disc_rt1 (ebavid int, ebacid int, mfgid int, disc_rt decimal(18, 4));
                          INSERT INTO disc_rt1 VALUES (0, 901, 901, 5)"},
            {"OldItemTran1", "SELECT * INTO OldItemTran1 FROM OldItemTran WHERE 1 = 0;
                              INSERT INTO OldItemTran1 (hID, journal_dt, voucher_id, DrAccID, CrAccID, itemid, batch, qty, totqty, totsaleqty, billrate, netamt, dr_side, Party, EntryType)
                              VALUES (901, '2024-02-10', 'S-77', 29, 901, 901, 'OB1', 3, 3, 3, 60, 180, 0, 'Old Customer', 'Sales')"}}
        For Each kv In sql.Where(Function(t) t.Key <> without)
            oSQL.Run.NonQuery(kv.Value)
        Next
    End Sub

    Private Shared Function Rows(sql As String) As String()
        Return oSQL.openQuery(sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray()
    End Function

    ' Utility > Import > Import From Old HISAB, Do All: the old masters (an account whose name the template has marked
    ' X_), the item's opening stock on the opening-stock voucher with its value, the discount and the old year's sale
    ' arrive in the open company, and the staging tables are gone.
    <Test>
    Public Sub ImportFromOldHisabBringsTheOldData()
        OldHisabTables()
        EntryTests.Menu("ImportFromOldHISABToolStripMenuItem1_Click", New Dictionary(Of String, Action(Of Form)) From {
                        {"frmImportOldHisab", Sub(f) EntryTests.Click(f, "btnSubmit")}})
        Assert.AreEqual({"Completed Successfully"}, EntryTests.Said)
        Assert.AreEqual({"901|Old Customer|19AAAAO1111A1Z1|35", "902|X_Customer||35"}, Rows("SELECT hID, nm, GSTN, PrimaryLavelID FROM acclist WHERE hID > 900"))
        Assert.AreEqual({"901|REG-9|30|5000|False"}, Rows("SELECT accID, T4, N1, N2, YN1 FROM accdetails WHERE accID > 900"))
        Assert.AreEqual({"901|Old Tonic|Box|Acme Pharma|43"}, Rows("SELECT i.hID, i.nm, u.UnitName, m.nm, i.taxID FROM items i JOIN Units u ON i.unitID = u.hID JOIN ListMaster m ON i.mfgID = m.hID WHERE i.hID > 900"))
        Assert.AreEqual({"901|12.0000|600.0000|Opening Stock|600.0000"}, Rows("SELECT t.hID, t.qty, t.gross_amt, j.voucher_id, j.dr_amt FROM ItemTran t JOIN journal j ON t.JournalID = j.hID"))
        Assert.AreEqual({"0|901|901|5.0000"}, Rows("SELECT VendorID, customerID, mfgID, TradeDiscPercent FROM mfg_discount"))
        Assert.AreEqual({"901|S-77|Old Customer|180.0000"}, Rows("SELECT hID, voucher_id, Party, netamt FROM OldItemTran"))
        Assert.AreEqual({"0"}, Rows("SELECT COUNT(*) FROM sys.tables WHERE name LIKE '%1'"))
    End Sub

    ' Import From Old HISAB from a source that lacks its discount table: the code's error (twice: the step's and the
    ' program's box) for the table's step and for dropping it; the rest is imported.
    <Test>
    Public Sub ImportFromOldHisabWithoutATableSaysSo()
        OldHisabTables("disc_rt1")
        EntryTests.Menu("ImportFromOldHISABToolStripMenuItem1_Click", New Dictionary(Of String, Action(Of Form)) From {
                        {"frmImportOldHisab", Sub(f) EntryTests.Click(f, "btnSubmit")}})
        Dim missing = "Invalid object name 'disc_rt1'.", notDropped = "Cannot drop the table 'disc_rt1', because it does not exist or you do not have permission."
        Assert.AreEqual({missing, missing, notDropped, notDropped, "Completed Successfully"}, EntryTests.Said.Select(Function(x) x.Split(ControlChars.Lf, ControlChars.Cr)(0)))
        Assert.AreEqual({"901|S-77|Old Customer|180.0000"}, Rows("SELECT hID, voucher_id, Party, netamt FROM OldItemTran"))
    End Sub
End Class
