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
             {"frmPurchaseMedicineWholesale", EntryTests.NewPurchase("P-1")},
             {"frmItemListGrid", Rows("Widget A", "Gadget B")},
             {"frmPurTranWholesaleGST", Lines("10", "100", "5", "200")}})
        Menu("SalesRegisterToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"SalesGST", Sub(f)
                              EntryTests.Click(f, "btnAdd") ' the customer list opens as the date is left
                              EntryTests.Pick(f, "cboCrAc", "Moon Retail")
                              EntryTests.Click(f, "btnEdit")
                              EntryTests.Click(f, "btnOpenDetails")
                          End Sub},
             {"CustomerListRoute", Sub(l) EntryTests.Row(l, "nm", "Moon Retail")}, ' again as the window closes: Mono validates all its boxes, the route's too
             {"frmItemListsStockGrid", Rows("Widget A", "Gadget B")},
             {"frmLOOKList", AddressOf EntryTests.Batch},
             {"GaldatecGST", Lines("4", "140", "2", "300")}})
        Menu("PaymentToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {{"CashbookPaymentNew", Voucher("Sun Suppliers", "Cash", 500D)},
             {"frmPayableAccountsList", Sub(l) EntryTests.Choose(l, "AccountsList", "Sun Suppliers")}})
        Menu("ReceiptToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {{"CashbookReceiveNew", Voucher("Cash", "Moon Retail", 300D)}})
        Assert.AreEqual(12, oSQL.Run.GetValue("SELECT COUNT(*) FROM journal"))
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

    ''' <summary>A file window answered Save, which closes it as its loop comes back (no Esc after).</summary>
    Private Shared Sub Save(d As Form)
        d.AcceptButton.PerformClick()
        d.CancelButton = Nothing
    End Sub

    ''' <summary>The rows of a WinTable preview (frmPRINT_PREVIEW), each its cells' texts joined by |.</summary>
    Private Shared Function Table(p As Form) As List(Of String)
        Dim printer = p.GetType.GetField("pdPRINTER", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(p)
        Dim rows = CType(printer.GetType.GetField("pdDocuTable", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(printer), List(Of Reports.tDocuTbl))
        Return rows.Select(Function(r) If(r.Cols.Count = 0, r.Text, String.Join("|", r.Cols.Select(Function(c) c.Text.Trim)))).ToList()
    End Function

    ''' <summary>A report viewer's report name and parameter values, joined by commas, and its selection formula.</summary>
    Private Shared Function Report(v As Form) As String
        Dim d = CType(CType(v, HisabSAP.frmCRYSTAL_SAP_VIEWER).ViewerRef1.ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument)
        Return (String.Join(",", d.DataDefinition.ParameterFields.Cast(Of CrystalDecisions.CrystalReports.Engine.ParameterFieldDefinition).Select(Function(x) CStr(x.CurrentValues.Cast(Of CrystalDecisions.Shared.ParameterDiscreteValue).Single.Value)).Prepend(CType(v, HisabSAP.frmCRYSTAL_SAP_VIEWER).myReportName)) & " " & d.RecordSelectionFormula).Trim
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

    ' GST Reports (Ctrl+F12) for the month of the bills: Export to CSV (GSTR-1), Periodic Sale Purchase to CSV (with
    ' GSTR-2's purchases) and the print list's HSN-wise purchase write the returns' files, each rate (12 % and 18 %) with
    ' its taxable value and central and state tax (each half the line's GST to the paisa: 67.20 gives 33.60); the GSTR-2
    ' and sales reports get the month and their selection; Periodic Waybill to CSV writes the sale's e-invoice bill and
    ' lines; the GSTIN check finds the customer's OK.
    <Test>
    Public Sub GstReportsHoldTheBillsTaxByRate()
        Dim shown As New List(Of String), files As New Dictionary(Of String, String()), checked As String() = Nothing
        For Each b In {"btnExportCSV", "btnPeriodicGST", "5", "1", "3", "btnPreriodicWaybill", "btnCheck"}
            If IO.Directory.Exists(SystemData.Master.ExportsPath) Then Array.ForEach(IO.Directory.GetFiles(SystemData.Master.ExportsPath), AddressOf IO.File.Delete) ' no file left to be asked over; the folder stays, as later file windows open in the last one used
            Menu("GSTReportsToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
                 {"frmGSTreports", Sub(f)
                                       Dim months = Ctl(Of ComboBox)(f, "cboCrAc")
                                       months.SelectedIndex = months.FindStringExact("Mar 2025")
                                       If IsNumeric(b) Then Ctl(Of ListBox)(f, "ListBoxGstr1").SelectedIndex = CInt(b) : b = "btnPrintGSTR1"
                                       EntryTests.Click(f, b)
                                   End Sub},
                 {"MonthPicker", Sub(f)
                                     CType(f.Controls.Find("dtExpDt", True)(0), Controls.TxtBoxMYr).Value = New Date(2025, 3, 1)
                                     EntryTests.Click(f, "btnExit")
                                 End Sub},
                 {"frmPERIODx", AddressOf Period}, {"DialogForm", AddressOf Save},
                 {"CheckGSTN", Sub(c) checked = CType(c.GetType.GetField("obs", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(c), BindingSource).List.Cast(Of DataRowView).Select(Function(r) CStr(r("Name")) & " " & CStr(r("remarks"))).ToArray()},
                 {"frmCRYSTAL_SAP_VIEWER", Sub(v) shown.Add(Report(v))}})
            shown.AddRange(Viewers())
            For Each f In If(IO.Directory.Exists(SystemData.Master.ExportsPath), IO.Directory.GetFiles(SystemData.Master.ExportsPath), {})
                files(IO.Path.GetFileName(f)) = IO.File.ReadAllLines(f)
            Next
        Next
        Dim columns = Function(file As String, c As Integer()) files(file).Skip(1).Select(Function(l) String.Join(",", c.Select(Function(i) l.Split(","c)(i)))).ToArray()
        Assert.AreEqual({"Moon Retail,12.00,560.00", "Moon Retail,18.00,600.00"}, columns("b2b.csv", {1, 10, 11}))
        Assert.AreEqual({"8471,4.00,627.20,560.00,0,33.60,33.60,12.00", "8517,2.00,708.00,600.00,0,54.00,54.00,18.00"}, columns("HSNComb.csv", {0, 3, 4, 5, 6, 7, 8, 10}))
        Assert.AreEqual({"Sun Suppliers,P-1,12.00,1000.00,0,60.00,60.00", "Sun Suppliers,P-1,18.00,1000.00,0,90.00,90.00"}, columns("b2bpurchase.csv", {1, 2, 8, 9, 10, 11, 12}))
        Assert.AreEqual({"8471,10.00,12.00,1000.00,120.00,60.00,60.00,0,1120.00", "8517,5.00,18.00,1000.00,180.00,90.00,90.00,0,1180.00"}, columns("HSNwiseb2b.csv", {0, 1, 3, 4, 5, 6, 7, 8, 9}))
        Assert.AreEqual({"1,19AABCM5678B1Z2,Moon Retail,1160.00,87.60,87.60,0,1335.20"}, columns("eInvoice.csv", {3, 5, 6, 16, 17, 18, 19, 25}))
        Assert.AreEqual({"Widget A,8471,560.0000,12.00,33.60,33.60,627.20", "Gadget B,8517,600.0000,18.00,54.00,54.00,708.00"}, columns("eItems.csv", {4, 5, 12, 13, 14, 15, 24}))
        CollectionAssert.Contains(checked, "Moon Retail OK")
        Dim month = "DateTime('2025-03-01') AND {Bill_Wise_TAX_Details.journal_dt} <= DateTime('2025-03-31') AND {Bill_Wise_TAX_Details.EntryType}="
        Assert.AreEqual({"GSTR3B.rpt,31-03-2025,31-03-2025", "GSTR2.rpt,01-03-2025,31-03-2025 {Bill_Wise_TAX_Details.journal_dt} >= " & month & "'Purchase'",
                         "GSTR1SalesDetails.rpt,01-03-2025,31-03-2025 {Bill_Wise_TAX_Details.journal_dt} >= " & month & "'Sales'"}, shown)
    End Sub

    ' Print-level > Final Reports > Trial Balance (a hidden menu): the period's end goes to the trial balance report.
    <Test>
    Public Sub TrialBalanceReportGetsThePeriodEnd()
        Menu("TrialBalanceToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {{"frmPERIODx", AddressOf Period}})
        Assert.AreEqual({"TrialBalance.rpt,31-03-2025"}, Viewers())
    End Sub

    ' Final Reports > Profit & Loss and Balance Sheet for the company's year: the WinTable preview's rows with the
    ' trading account (purchase, sales, closing stock at cost, gross profit), the net profit and the balance sheet's
    ' sides, which agree with the vouchers.
    <TestCase("ProfitLossToolStripMenuItem_Click", "Purchase Accounts||2000.00||Sales||1160.00", "To GST||300.00||By GST||175.20", "Gross Profit c/o||235.20||Closing Stock||1200.00", "Net Profit c/o||360.00||Gross Profit b/f||235.20", "||||GST Recivable||124.80")>
    <TestCase("ProfitLossToolStripMenuItem_Click", "Total||360.00||Total||360.00")>
    <TestCase("BalanceSheetToolStripMenuItem_Click", "Current Liabilities||1800.00|||Current Assets||2035.20", "Sundry Creditors|1800.00||||Closing Stock|1200.00|", "|||||Sundry Debtors|1035.20|", "Profit & Loss Current||360.00|||Cash-in-hand|-200.00|", "Total||2160.00|||Total||2160.00")>
    Public Sub FinalReportShowsTheYearsFigures(handler As String, ParamArray rows As String())
        Dim shown As List(Of String) = Nothing
        Menu(handler, New Dictionary(Of String, Action(Of Form)) From {{"frmPERIODx", AddressOf Period}, {"frmPRINT_PREVIEW", Sub(p) shown = Table(p)}})
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Assert.IsEmpty(rows.Except(shown), String.Join(vbLf, shown))
    End Sub

    ' Print-level > Multiple Bill Print and Purchase wise Sales for the day of the bills: Find with no party chosen lists
    ' the day's sale (the e-mail filter off) or purchase; the bill picked is printed as its GST invoice, or the report
    ' of the sales against the purchase is shown for its voucher.
    <TestCase("MultipleBillPrintToolStripMenuItem_Click", "frmMultiSaleBills", "31-03-2025|1|1335.20|Moon Retail|Kolkata|5")>
    <TestCase("PurchaseWiseSalesToolStripMenuItem_Click", "frmMultiPurchaseBills", "31-03-2025|P-1|2300.00|Sun Suppliers|Kolkata|1", "repoSalesPerPurchase.rpt,1")>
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

    ''' <summary>The row of a form's grid (GridView1) with the name given, focused as the user's click focuses it.</summary>
    Private Shared Sub Focus(f As Form, name As String)
        Dim v = CObj(f.GetType.GetProperty("GridView1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
        v.FocusedRowHandle = v.LocateByDisplayText(0, v.Columns("nm"), name)
    End Sub

    ' Print-level > Print Combined Ledger: a search that finds no account lists every ledger again; Moon Retail, picked
    ' there and printed for the day of the bills, goes to the combined ledger report with its figures.
    <Test>
    Public Sub CombinedLedgerPrintsTheLedgerPickedAfterASearchFindsNone()
        Menu("PrintCombinedLedgerToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {{"frmPERIODx", AddressOf Period},
             {"PrintCombindLedger", Sub(f)
                                       EntryTests.Type(f, "TxtBox1", "Nobody")
                                       EntryTests.Click(f, "btnSearch")
                                       Focus(f, "Moon Retail")
                                       EntryTests.Click(f, "btnPrint")
                                   End Sub}})
        Assert.AreEqual({"No such accounts available"}, Said)
        Assert.AreEqual({"ReportCombinedLedger.rpt,31-03-2025,31-03-2025,0,0,0,1335.20,300.00,1035.20," & CStr(oSQL.Run.GetValue("SELECT hID FROM acclist WHERE nm = 'Moon Retail'"))}, Viewers())
    End Sub

    ' The item lists of the sale windows (frmItemListsStockGrid) and of the purchase window (frmItemListGrid):
    ' a search that finds no item lists the items again; Gadget B, picked there, comes back, with its stock (5 bought,
    ' 2 sold) where the list returns it.
    <TestCase("frmItemListsStockGrid")>
    <TestCase("frmItemListGrid")>
    Public Sub ItemListReturnsTheItemPickedAfterASearchFindsNone(form As String)
        Dim frm = CType(Activator.CreateInstance(GetType(HisabGST.frmItemListGrid).Assembly.GetType("HisabGST." & form)), Form)
        If form = "frmItemListGrid" Then CObj(frm).myEntryMode = "Purchase" ' as the purchase window opens it
        EntryTests.Run(Sub()
                           frm.ShowDialog()
                           frm.Dispose()
                       End Sub, New Dictionary(Of String, Action(Of Form)) From {
                       {form, Sub(f)
                                                     EntryTests.Type(f, "TxtBox1", "Nothing")
                                                     EntryTests.Click(f, "btnSearch")
                                                     Focus(f, "Gadget B")
                                                 End Sub}})
        Assert.AreEqual({"No item having stock available"}, Said)
        Assert.AreEqual(CInt(oSQL.Run.GetValue("SELECT hID FROM items WHERE nm = 'Gadget B'")), CObj(frm).myChoice)
        If form = "frmItemListsStockGrid" Then Assert.AreEqual(3D, CObj(frm).myChoiceQty)
    End Sub

    ' Print-level > Batch Search: the item, its batch and the batch's purchase line (given an extra discount) opened in its
    ' details window, whose Open Entry Screen (a hidden button, run by its handler) tells the voucher.
    <Test>
    Public Sub BatchSearchFindsThePurchaseOfTheBatch()
        Dim lines As String() = Nothing, details As String = ""
        Const Disc = "UPDATE ItemTran SET SplDiscAmt = {0} WHERE dr_side = 1 AND ItemID = (SELECT hID FROM items WHERE nm = 'Widget A')"
        oSQL.Run.UpdateCommand(String.Format(Disc, "2.5"))
        Try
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
                                            details = Ctl(Of Control)(f, "txtProductName").Text & "|" & Ctl(Of Control)(f, "txtQty").Text & "|" & Ctl(Of Control)(f, "txtBillRate").Text & "|" & Ctl(Of Control)(f, "TxtExtraDiscount").Text
                                            f.GetType.GetMethod("btnOpenBatchDetails_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty})
                                        End Sub}})
        Finally
            oSQL.Run.UpdateCommand(String.Format(Disc, "0"))
        End Try
        Assert.AreEqual({"31-03-2025|P-1|Sun Suppliers|10.0000|1", "31-03-2025|1|Moon Retail|4.0000|0"}, lines)
        Assert.AreEqual("Widget A|10.0|100.00|2.500", details)
        Assert.AreEqual({"It is Purchase Voucher No : P-1"}, Said)
    End Sub

    ' List-tables > Others > GST Information, then Utility > Create E-Invoice JSON: the company's GSTIN and the folder of
    ' the e-invoice preparation workbook saved; the day of the sale, then Excel (no bill picked: all the day's bills): the
    ' workbook's B2B sheet gets the sale's lines with their tax, halved into CGST and SGST to the paisa (the customer's
    ' state is the company's).
    <Test>
    Public Sub EInvoiceWorkbookGetsTheSalesLinesAndTax()
        Dim dir = IO.Path.Combine(SqlServerStandIn.Home, "EINV") & "/", book = "JSON_preperation_FormA(version1.01).xlsm"
        IO.Directory.CreateDirectory(dir)
        Using zip As New IO.Compression.ZipArchive(IO.File.Create(dir & book), IO.Compression.ZipArchiveMode.Create)
            Using w As New IO.StreamWriter(zip.CreateEntry("xl/workbook.xml").Open())
                w.Write("<workbook><sheets><sheet name=""Help""/><sheet name=""Masters""/><sheet name=""B2B""/></sheets></workbook>")
            End Using
        End Using
        Menu("GSTInformationToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmGstInfo", Sub(f)
                                EntryTests.Type(f, "TxtGstNo", "19AAAAF1111F1Z1")
                                EntryTests.Type(f, "TxtPath", dir)
                                EntryTests.Click(f, "btnSave")
                            End Sub}})
        Menu("CreateEInvoiceJSONToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"FrmCreateJson", Sub(f)
                                   Dim d = Ctl(Of Control)(f, "TxtBoxDtFrom")
                                   d.Focus() : CObj(d).Value = New Date(2025, 3, 31)
                                   EntryTests.Click(f, "BtnExcel")
                               End Sub}})
        Assert.AreEqual({"Completed Successfully"}, Said)
        Dim lines = IO.File.ReadAllLines(dir & book & ".txt").Where(Function(l) l.StartsWith("B2B" & vbTab)).Select(Function(l) String.Join("|", {6, 8, 34, 36, 38, 41, 45, 46, 47, 48, 49, 57}.Select(Function(c) l.Split(ControlChars.Tab)(c - 1))))
        Assert.AreEqual({"1|19AABCM5678B1Z2|Widget A|8471|4.00|140.00|560.00|12.00|33.60|33.60|0.00|627.20",
                         "1|19AABCM5678B1Z2|Gadget B|8517|2.00|300.00|600.00|18.00|54.00|54.00|0.00|708.00"}, lines)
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
             {"DialogForm", AddressOf Save}})
        Assert.AreEqual({"Completed"}, Said)
        Assert.AreEqual({"Gadget B|.|400.00|01-12-2027|3.00|31-03-2025|P-1|Sun Suppliers", "Widget A|.|200.00|01-12-2027|6.00|31-03-2025|P-1|Sun Suppliers"}, rows)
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
        Assert.AreEqual({"31-03-2025|1|Moon Retail|Sales Accounts|1160.00", "31-03-2025|1|Moon Retail|VAT|175.20", "31-03-2025|1|Moon Retail|Cash|-300.00", "31-03-2025|1|Customer|Cash|-250.00"}, rows)
    End Sub

    ''' <summary>Runs work as EntryTests.Menu runs a menu handler: each window named in drive is worked once shown, then
    ''' closed; a message box is answered Yes where it asks (else closed), a frmMSG with its first button, their texts
    ''' kept in Said; the watch gives up after seconds.</summary>
    Private Shared Sub Run(work As Action, drive As Dictionary(Of String, Action(Of Form)), Optional seconds As Integer = 120)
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
                    Dim go As MethodInvoker = Nothing
                    go = Sub()
                             ' a box that the form shows itself is answered first: a modal loop under another can't close
                             If Application.OpenForms.Cast(Of Form).Last() IsNot f Then f.Later(go) : Return
                             Try
                                 drive(f.GetType.Name)(f)
                             Finally
                                 If f.Visible Then f.Close()
                             End Try
                         End Sub
                    f.Later(go)
                Else
                    Return False
                End If
                Return True
            End Function, seconds)
        Assert.IsEmpty(failed, String.Join(vbLf, failed) & vbLf & String.Join(vbLf, Said))
    End Sub

    Private Shared Sub Link(f As Form, name As String)
        Dim l = Ctl(Of LinkLabel)(f, name)
        Raise(l, "LinkClicked", New LinkLabelLinkClickedEventArgs(l.Links(0)))
    End Sub

    ' The power-user console and SQL Server maintenance, behind their gate: with the super-user file the
    ' code looks for ("G:\A_SUPER_USER\su.txt": under Mono a name in the current folder) the start (MainSql.Config, Submit)
    ' takes a login in group Developer as admin, with admin's password read back, and its company step shows the console.
    ' Each link opens its tool: the maintenance finds the one table that differs in the other company, copies all tables
    ' over (Copy All), finds acclist already there, removes and copies it, finds no table differing, and its table compare
    ' lists only the tables whose computed columns SELECT INTO makes plain ones (as on SQL Server); Modify Table(s)
    ' Structure makes them computed again (no error box), after which only the two whose re-added columns now come last
    ' (as SQL Server's ADD puts them) are listed, for their column order alone; the catalog is updated from its backup;
    ' the application server, the system info, the structure compare and the property view open. The start ends with the
    ' main window closed. In the other company an employee then saved takes the next number in the copied accounts, with
    ' their defaults; a service bill to the customer (1 x 100 at 12 %) adds its 112.00 to the copied bills' 1035.20 due
    ' in the Sales Order window (whole rupees); the copied item lines and the service's have their signed quantity and
    ' value, and every computed column is one again.
    <Test>
    Public Sub PowerUserConsoleOpensItsToolsBehindTheSuperUserFile()
        Const SuperUser = "G:\A_SUPER_USER\su.txt"
        IO.File.WriteAllText("su.tmp", "") : IO.File.Move("su.tmp", SuperUser) ' File.Move keeps the name as File.Exists reads it
        oSQL.Run.NonQuery("ALTER TABLE ListGroup ADD Remark nvarchar(20)", oSQL.mkConnString("hisab" & Co2, SystemData.Master.LoginNm, SystemData.Master.LoginPwd("<security-code>")))
        Dim seen As New List(Of String), main = SystemData.Master.MainForm
        Try
            SystemData.Master.SetMainForm(New HisabGST.aMDIParent_SQL) ' as Sub Main sets it
            GetType(SystemData.User.Master).GetField("ValidLogin_v", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, False) ' no login yet, as at a start
            Run(Sub()
                    With New Config.Init("<security-code>") ' as MainSql.Config, with the fixture's install folder for the runner's
                        .SetProductName(SqlServerStandIn.Home & "\", "Hisab GST")
                        .SetAuthentication(eAuthoringMode.HisabKeyGen, "20271231", "<KEY_VALUE>")
                        .SetAppLockData("HisabGSTV1.NET.4.5.2", "PUT-APP-LOCK-PASSWORD-HERE", 56478)
                        .SetSysDatabaseType(eDataBaseTyp.SQLServer)
                        .SetBusinessServer(eDataBaseTyp.SQLServer, "hisab")
                        .Submit(True, True, True)
                    End With
                End Sub, New Dictionary(Of String, Action(Of Form)) From {
                {"frmHISLOCK", Sub(f)
                                   seen.Add(f.GetType.Name)
                                   EntryTests.Click(f, "cmdTrial1")
                               End Sub},
                {"frmMsgSplash", Sub(f) seen.Add(Ctl(Of Control)(f, "lblMessage").Text.Trim)},
                {"frmLOGIN", Sub(f)
                                 EntryTests.Type(f, "txtUSR_NM1", "dev")
                                 Ctl(Of ComboBox)(f, "cboGRP1").SelectedIndex = 2 ' Developer
                                 EntryTests.Click(f, "btnOK1")
                             End Sub},
                {"frmPowerUser", Sub(f)
                                     For Each l In {"LinkLabel1", "LinkLabel2", "LinkLabel4", "LinkLabel5", "LinkLabel6", "LinkLabel7"}
                                         Link(f, l)
                                     Next
                                     seen.Add(Ctl(Of Control)(f, "TxtBox1").Text.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).First(Function(x) x.StartsWith("DataCatalog")).Trim)
                                 End Sub},
                {"frmSqlServerMaintain", Sub(f)
                                             EntryTests.Type(f, "txtSourceDb", "hisab" & Co)
                                             EntryTests.Type(f, "txtTargetDb", "hisab" & Co2)
                                             For Each b In {"btnMkMisMachList", "btnCopyAll", "txtTableNm", "btnCopy", "btnCopyData", "btnMkMisMachList"}
                                                 If b = "txtTableNm" Then EntryTests.Type(f, b, "acclist") Else EntryTests.Click(f, b)
                                                 seen.AddRange(Ctl(Of Control)(f, "txtOperation").Text.Split(ControlChars.Lf).Select(Function(l) l.Trim).Where(Function(l) l.Contains(":Miss") OrElse l.StartsWith("Absents")))
                                                 If b.StartsWith("btnCopy") Then seen.Add(Ctl(Of Control)(f, "lblStatus").Text)
                                             Next
                                             EntryTests.Click(f, "btnTablesCompare")
                                         End Sub},
                {"frmTableCompare", Sub(f)
                                        seen.Add(f.GetType.Name & " " & Ctl(Of Control)(f, "Label16").Text)
                                        If Not Ctl(Of Control)(f, "Label16").Text.EndsWith(Co & "]") Then Return
                                        Dim mismatch = Sub()
                                                           Raise(Ctl(Of Control)(f, "lblMismatchTable"), "Click", EventArgs.Empty)
                                                           seen.Add(String.Join(" ", Ctl(Of ListBox)(f, "ListBox5").Items.Cast(Of Object)))
                                                           seen.AddRange(oSQL.DDL.MetaData.ActionReport.jo.Split(ControlChars.Lf).Select(Function(l) l.Trim).Where(Function(l) l.Contains("Mis-match")).Distinct)
                                                       End Sub
                                        mismatch()
                                        EntryTests.Click(f, "btnModiTableStruct") ' its work runs on a thread of its own, with the window disabled (a close is refused), and ends in its report
                                        Do Until seen.Last = "frmActionReport" OrElse Not f.Visible : Application.DoEvents() : Loop ' or the watch gives up
                                        mismatch()
                                    End Sub},
                {"frmActionReport", Sub(f) seen.Add(f.GetType.Name)},
                {"frmAppServer", Sub(f) seen.Add(f.GetType.Name)},
                {"frmSystemDataView", Sub(f) seen.Add(f.GetType.Name)},
                {"aMDIParent_SQL", Sub(f) seen.Add("main")},
                {"frmQUIT", Sub(f) EntryTests.Click(f, "btnOK")}}, 600) ' the start with every tool: minutes on a busy machine
        Finally
            IO.File.Move(SuperUser, "su.tmp") : IO.File.Delete("su.tmp")
            If main IsNot Nothing Then SystemData.Master.SetMainForm(main)
            GetType(SystemData.Options).GetField("SupportCompanyOpen_v", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, False)
            TestMain.LogIn() ' admin again, no power user
            TestCompany.OpenAgain(Co) ' which the main window's close closed
        End Try
        Assert.AreEqual({"frmHISLOCK", "The software is in trial.", "ListGroup :Missmatch in Target Table", "Absents = 0 + Miss-match = 1", "Start copying absent objects From hisab" & Co & " To hisab" & Co2,
                         "The target table: acclist already Present.", "Successfully copied table acclist From hisab" & Co & " To hisab" & Co2, "Absents = 0 + Miss-match = 0",
                         "frmTableCompare Source Database:[hisab" & Co & "]", "frmActionReport", "ItemTran journal SalesOrderDetails", "frmActionReport", "frmActionReport", "ItemTran SalesOrderDetails",
                         "SignedSaleQty - Mis-match due to field order diff.", "EDamt - Mis-match due to field order diff.", "frmAppServer", "frmTableCompare Source Database:[hisab]", "frmSystemDataView", "DataCatalog = hisab", "main"}, seen, String.Join(vbLf, Said))
        Said.Remove("Create the dPERMIT server table with single row.") ' the property view's first look for a developer, where the permit table is not yet there
        Assert.AreEqual({"Copy all objects (tables,views,constraints,etc.): " & vbCrLf & "From Database: hisab" & Co & " into Database:hisab" & Co2, "At target the table: acclist already Present." & vbCrLf & vbCrLf & "Removing first and then copy table from source ?", "Update DataCatalog from Bak", "Restoration completed successfully.", "Completed update DataCatalog."}, Said)
        Assert.AreEqual({"Gadget B", "Widget A"}, oSQL.openQuery("SELECT nm FROM [hisab" & Co2 & "].dbo.items ORDER BY nm").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
        TestCompany.OpenAgain(Co2)
        Menu("ToolStripMenuItem2_Click_1", New Dictionary(Of String, Action(Of Form)) From {
             {"frmEmployee", Sub(f)
                                 EntryTests.Click(f, "btnAdd")
                                 EntryTests.Type(f, "txtNM", "Suresh Pal")
                                 EntryTests.Click(f, "btnEdit")
                             End Sub}})
        Menu("ServiceProvideToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmServiceProvide", Sub(f)
                                       EntryTests.Click(f, "btnAdd")
                                       EntryTests.Pick(f, "cboCrAc", "Moon Retail")
                                       EntryTests.Click(f, "btnEdit")
                                       EntryTests.Click(f, "btnOpenDetails")
                                   End Sub},
             {"frmServiceTran", Sub(f)
                                    EntryTests.Pick(f, "cboItem", "Widget A")
                                    EntryTests.Type(f, "txtQty", "1")
                                    EntryTests.Type(f, "txtRate", "100")
                                    EntryTests.Click(f, "btnAdd")
                                End Sub},
             {"CustomerListRoute", Sub(l) EntryTests.Row(l, "nm", "Moon Retail")}})
        Dim ledger = ""
        Menu("SalesOrderToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmSalesOrder", Sub(f)
                                   EntryTests.Click(f, "btnAdd")
                                   Ctl(Of Control)(f, "dtJournalDt").Focus()
                                   EntryTests.Click(f, "btnEdit")
                                   ledger = Ctl(Of Control)(f, "lblLedger").Text
                               End Sub},
             {"CustomerListRoute", Sub(l) EntryTests.Row(l, "nm", "Moon Retail")}})
        Assert.AreEqual("Due Ledger Balance : 1147 /-", ledger, String.Join(vbLf, Said))
        Assert.AreEqual({"10.00|1000.00", "5.00|1000.00", "-4.00|-400.00", "-2.00|-400.00", "-1.00|0.00"}, oSQL.openQuery("SELECT SignedSaleQty, prodval FROM ItemTran ORDER BY hID").Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)))
        CollectionAssert.AreEquivalent({"ItemTran.prodval", "ItemTran.LotPercent", "ItemTran.LotPercentTxt", "ItemTran.SignedSaleQty", "journal.amount", "SalesOrderDetails.LotPercent", "SalesOrderDetails.SignedSaleQty"},
                                       oSQL.openQuery("SELECT OBJECT_NAME(object_id) + '.' + name FROM sys.columns WHERE is_computed = 1").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
        TestCompany.OpenAgain(Co)
        Dim acc = oSQL.openQuery("SELECT hID - (SELECT MAX(hID) FROM acclist), accGUID, is_inactive FROM [hisab" & Co2 & "].dbo.acclist WHERE nm = 'Suresh Pal'").Rows(0)
        Assert.AreEqual({"1", "36", "False"}, {CStr(acc(0)), CStr(acc(1)).Length.ToString, CStr(acc(2))}, String.Join(vbLf, Said))
    End Sub
End Class

''' <summary>Utility > Import: the old programs' data brought into the open company, from source tables of the layout the
''' import code reads, made here as the old program left them.</summary>
<TestFixture>
Public Class OldDataImportTests
    Private Shared Co, Eba As String, Main As HisabGST.aMDIParent_SQL

    ''' <summary>A company for the old EBA books (its tables reshaped by the EBA test), then the company imported into,
    ''' left open.</summary>
    <OneTimeSetUp>
    Public Shared Sub OpenCompany()
        Eba = TestMain.Open("Old EBA Books")
        Co = TestCompany.Open("Import Traders")
        TestMain.LogIn()
        Main = New HisabGST.aMDIParent_SQL
        EntryTests.Main = Main
    End Sub

    <OneTimeTearDown>
    Public Shared Sub DeleteCompany()
        TestMain.Close(Co, Main) : Co = Nothing
        TestCompany.Delete(Eba) : Eba = Nothing
    End Sub

    ''' <summary>Runs SQL in a company's catalog as the old program left it (errors thrown, not shown).</summary>
    Private Shared Sub Sql(co As String, text As String)
        Using cn As New System.Data.SqlClient.SqlConnection(oSQL.mkConnString("hisab" & co, SystemData.Master.LoginNm, SystemData.Master.LoginPwd("<security-code>")))
            cn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand(text, cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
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
                           VALUES (901, 'bfa6b923-4e67-4b0c-9e3d-da592ddfca7d', 901, 'OB1', '2026-06-30', 12, 0, 12, 12, 50, 50, 90, 18, 0, 50, 600, 600, 1)"},
            {"disc_rt1", "CREATE TABLE disc_rt1 (ebavid int, ebacid int, mfgid int, disc_rt decimal(18, 4));
                          INSERT INTO disc_rt1 VALUES (0, 901, 901, 5)"},
            {"OldItemTran1", "SELECT * INTO OldItemTran1 FROM OldItemTran WHERE 1 = 0;
                              INSERT INTO OldItemTran1 (hID, journal_dt, voucher_id, DrAccID, CrAccID, itemid, batch, qty, totqty, totsaleqty, billrate, netamt, dr_side, Party, EntryType)
                              VALUES (901, '2024-02-10', 'S-77', 29, 901, 901, 'OB1', 3, 3, 3, 60, 180, 0, 'Old Customer', 'Sales')"}}
        For Each kv In sql.Where(Function(t) t.Key <> without)
            oSQL.Run.NonQuery(kv.Value)
        Next
    End Sub

    ' Utility > Import > Import from Old EBA, from the old EBA books (their tables linked by GUIDs: account details by
    ' the account's, journal details and item lines by the journal row's, purchase details by the item line's) into the
    ' open company: the customer with its details and group, the item with its unit, manufacturer and tax, the
    ' discounts, the sale with its details, item line and purchase details arrive.
    <Test>
    Public Sub ImportFromOldEbaBringsTheOldBooks()
        For Each v As DataRow In oSQL.openQuery("SELECT name FROM [hisab" & Eba & "].sys.views").Rows ' the new program's views, of tables the old books lay out otherwise
            Sql(Eba, "DROP VIEW [" & CStr(v(0)) & "]")
        Next
        Sql(Eba, "DROP TABLE accdetails; CREATE TABLE accDetails (hID int IDENTITY(1,1) PRIMARY KEY, accGUID char(36), id1 char(36), T1 nvarchar(200), T2 nvarchar(200), T3 nvarchar(200), T4 nvarchar(200), T5 nvarchar(200), T6 nvarchar(200), T7 nvarchar(200), T8 nvarchar(200), T9 nvarchar(200), T10 nvarchar(200), T11 nvarchar(200), T12 nvarchar(200), T13 nvarchar(200), T14 nvarchar(200), T15 nvarchar(200), N1 int, N2 int, N3 int, N4 int, N5 int, D1 datetime, D2 datetime, D3 datetime, D4 datetime, D5 datetime, YN1 bit, YN2 bit, YN3 bit, YN4 bit, YN5 bit, create_user int);
                  DROP TABLE itemdetails; CREATE TABLE ItemDetails (itemGUID char(36), T1 nvarchar(50));
                  ALTER TABLE item_discount ADD vendorguid char(36); ALTER TABLE mfg_discount ADD vendorguid char(36); ALTER TABLE trade_discount ADD customerguid char(36), vendorguid char(36);
                  DROP TABLE journalDetails; CREATE TABLE journalDetails (hID int IDENTITY(1,1) PRIMARY KEY, JournalhGUID char(36), journalGUID char(36), create_user int, createTime datetime, edit_user int, editTime datetime, EffectDate datetime, EffectReferance nvarchar(50), AddDescription nvarchar(100), AddAmt decimal(18,4), LessDescription nvarchar(100), LessAmt decimal(18,4), RoundOffAmt decimal(18,4), GrossAmt decimal(18,4), AdjDescription nvarchar(100), AdjAmt decimal(18,4), AdjReferance nvarchar(50), T1 nvarchar(200), T2 nvarchar(200), T3 nvarchar(200), T4 nvarchar(200), T5 nvarchar(200), T6 nvarchar(200), T7 nvarchar(200), T8 nvarchar(200), T9 nvarchar(200), T10 nvarchar(200), T11 nvarchar(200), T12 nvarchar(200), T13 nvarchar(200), T14 nvarchar(200), T15 nvarchar(200), N1 decimal(18,4), N2 decimal(18,4), N3 decimal(18,4), N4 decimal(18,4), N5 decimal(18,4), D1 datetime, D2 datetime, D3 datetime, D4 datetime, D5 datetime, YN1 bit, YN2 bit, YN3 bit, YN4 bit, YN5 bit, id1 char(36));
                  DROP TABLE itrandetails; CREATE TABLE ItranDetails (hID int IDENTITY(1,1) PRIMARY KEY, hGUID char(36), JournalhGUID char(36), journalGUID char(36), T1 nvarchar(50), D1 datetime, YN1 bit, create_user int, createTime datetime, edit_user int, editTime datetime)")
        Sql(Eba, "INSERT INTO acclist (accGUID, nm, identifier, GSTN, underGroupGUID, underGroupID, PrimaryLavelID, is_ledger, StateCode, create_user) SELECT 'A0000000-0000-0000-0000-000000000001', 'Eba Customer', 'Siliguri', '19AAAAE2222B1Z2', accGUID, 35, 35, 1, 19, 1 FROM acclist WHERE hID = 35;
                  INSERT INTO accDetails (accGUID, id1, T1, T4, N1, YN1, create_user) SELECT 'A0000000-0000-0000-0000-000000000001', hGUID, '98300 00000', 'REG-EBA', 15, 0, 1 FROM ListMaster WHERE hID = 77;
                  INSERT INTO Units (UnitGUID, UnitName, UnitSymbol, UnitType, IsCompound, ConversionRatio) VALUES ('B0000000-0000-0000-0000-000000000001', 'Strip', 'STP', 'Simple', 0, 10);
                  INSERT INTO items (itemGUID, itemcode, nm, packing, unitGUID, mfgGUID, taxGUID, PrimaryLavelID, maintainBatch, is_ledger, create_user) SELECT 'C0000000-0000-0000-0000-000000000001', '30049099XX', 'Eba Syrup', '100 ml', 'B0000000-0000-0000-0000-000000000001', hGUID, '8CEDC53F-B753-4D87-915F-EEF1B682966F', 2, 1, 1, 1 FROM ListMaster WHERE hID = 79;
                  INSERT INTO ItemDetails VALUES ('C0000000-0000-0000-0000-000000000001', 'Syrup');
                  INSERT INTO item_discount (customerguid, ItemGUID, TradeDiscPercent, idiscPercent) VALUES ('A0000000-0000-0000-0000-000000000001', 'C0000000-0000-0000-0000-000000000001', 2, 0);
                  INSERT INTO journal (hGUID, journalGUID, journal_dt, voucher_no, voucher_id, EntryType, DrAccGUID, CrAccGUID, dr_amt, dr_side, entryScreen, create_user) SELECT 'D0000000-0000-0000-0000-000000000001', 'E0000000-0000-0000-0000-000000000001', '2024-06-15', 5, 'E-5', 'Sales', s.accGUID, 'A0000000-0000-0000-0000-000000000001', 236, 0, 'Sales', 1 FROM acclist s WHERE s.hID = 29;
                  INSERT INTO journal (hGUID, journalGUID, journal_dt, voucher_no, voucher_id, EntryType, DrAccGUID, CrAccGUID, dr_amt, dr_side, entryScreen, create_user) SELECT 'D0000000-0000-0000-0000-000000000002', 'E0000000-0000-0000-0000-000000000001', '2024-06-15', 5, 'E-5', 'Sales', 'A0000000-0000-0000-0000-000000000001', s.accGUID, 236, 1, 'Sales', 1 FROM acclist s WHERE s.hID = 29;
                  INSERT INTO journalDetails (JournalhGUID, journalGUID, GrossAmt, T1, id1, create_user) SELECT 'D0000000-0000-0000-0000-000000000001', 'E0000000-0000-0000-0000-000000000001', 236, 'Eba Customer', hGUID, 1 FROM ListMaster WHERE hID = 77;
                  INSERT INTO ItemTran (hGUID, JournalID, JournalhGUID, journalGUID, ItemID, ItemGUID, batch, expdt, qty, totqty, totSaleQty, SaleUnitGuid, billUnitGuid, billRate, TaxGUID, TaxPercent, TaxAmt, TaxableAmt, NetAmt, gross_amt, dr_side, create_user)
                  VALUES ('F0000000-0000-0000-0000-000000000001', 0, 'D0000000-0000-0000-0000-000000000001', 'E0000000-0000-0000-0000-000000000001', 0, 'C0000000-0000-0000-0000-000000000001', 'E1', '2026-05-31', 4, 4, 4, 'B0000000-0000-0000-0000-000000000001', 'B0000000-0000-0000-0000-000000000001', 50, '8CEDC53F-B753-4D87-915F-EEF1B682966F', 18, 36, 200, 236, 200, 0, 1);
                  INSERT INTO ItranDetails (hGUID, JournalhGUID, journalGUID, T1, D1, YN1, create_user) VALUES ('F0000000-0000-0000-0000-000000000001', 'D0000000-0000-0000-0000-000000000001', 'E0000000-0000-0000-0000-000000000001', 'PINV-1', '2024-06-01', 0, 1)")
        EntryTests.Menu("ImportFromOldEBAToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
                        {"frmImportFromOldEBA", Sub(f)
                                                    EntryTests.Type(f, "txtSourceDatabase", Eba)
                                                    EntryTests.Type(f, "txtTargetDatabase", Co)
                                                    EntryTests.Click(f, "btnSubmit")
                                                End Sub}})
        Assert.AreEqual("Source Database of " & Eba, EntryTests.Said.First.Split(ControlChars.Cr)(0)) ' the question, answered Yes
        Assert.AreEqual("Completed Successfully", EntryTests.Said.Last)
        Assert.AreEqual({"Eba Customer|Customer|19AAAAE2222B1Z2|98300 00000|REG-EBA|COUNTER"}, Rows("SELECT a.nm, g.nm, a.GSTN, d.T1, d.T4, r.nm FROM acclist a JOIN acclist g ON a.underGroupID = g.hID JOIN accdetails d ON d.accID = a.hID JOIN ListMaster r ON d.id1 = r.hID WHERE a.hID > 100"))
        Assert.AreEqual({"Eba Syrup|30049099|Strip|Self|44|Syrup"}, Rows("SELECT i.nm, i.hsn, u.UnitName, m.nm, i.taxID, i.DrugType FROM items i JOIN Units u ON i.unitID = u.hID JOIN ListMaster m ON i.mfgID = m.hID"))
        Assert.AreEqual({"Eba Customer|Eba Syrup|2.0000"}, Rows("SELECT a.nm, i.nm, d.TradeDiscPercent FROM item_discount d JOIN acclist a ON d.customerid = a.hID JOIN items i ON d.itemID = i.hID"))
        Assert.AreEqual({"E-5|Sales|236.0000|0|Eba Customer", "E-5|Sales|236.0000|1|Sales Accounts"}, Rows("SELECT j.voucher_id, j.EntryType, j.dr_amt, j.dr_side, a.nm FROM journal j JOIN acclist a ON j.CrAccID = a.hID WHERE j.voucher_id = 'E-5' ORDER BY j.dr_side"))
        Assert.AreEqual({"E-5|236.0000|COUNTER"}, Rows("SELECT j.voucher_id, d.GrossAmt, r.nm FROM journalDetails d JOIN journal j ON d.JournalID = j.hID JOIN ListMaster r ON d.id1 = r.hID"))
        Assert.AreEqual({"E-5|Eba Syrup|Strip|44|4.0000|236.0000|PINV-1"}, Rows("SELECT j.voucher_id, i.nm, u.UnitName, t.TaxID, t.qty, t.NetAmt, p.PurchaseInvoice FROM ItemTran t JOIN journal j ON t.JournalID = j.hID JOIN items i ON t.ItemID = i.hID JOIN Units u ON t.SaleUnitID = u.hID JOIN ItranDetails p ON p.ItranID = t.hID"))
    End Sub

    Private Shared Function Rows(sql As String) As String()
        Return oSQL.openQuery(sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray()
    End Function

    ' Utility > Import > Import From Old HISAB, Do All: the old masters (an account whose name the template has marked
    ' X_), the item's opening stock on the opening-stock voucher with its value and its MRP before tax (90 * 100 / 118,
    ' with its fraction), the discount and the old year's sale arrive in the open company, and the staging tables are gone.
    <Test>
    Public Sub ImportFromOldHisabBringsTheOldData()
        OldHisabTables()
        EntryTests.Menu("ImportFromOldHISABToolStripMenuItem1_Click", New Dictionary(Of String, Action(Of Form)) From {
                        {"frmImportOldHisab", Sub(f) EntryTests.Click(f, "btnSubmit")}})
        Assert.AreEqual({"Completed Successfully"}, EntryTests.Said)
        Assert.AreEqual({"901|Old Customer|19AAAAO1111A1Z1|35", "902|X_Customer||35"}, Rows("SELECT hID, nm, GSTN, PrimaryLavelID FROM acclist WHERE hID > 900"))
        Assert.AreEqual({"901|REG-9|30|5000|False"}, Rows("SELECT accID, T4, N1, N2, YN1 FROM accdetails WHERE accID > 900"))
        Assert.AreEqual({"901|Old Tonic|Box|Acme Pharma|43"}, Rows("SELECT i.hID, i.nm, u.UnitName, m.nm, i.taxID FROM items i JOIN Units u ON i.unitID = u.hID JOIN ListMaster m ON i.mfgID = m.hID WHERE i.hID > 900"))
        Assert.AreEqual({"901|12.0000|600.0000|Opening Stock|600.0000|76.2712"}, Rows("SELECT t.hID, t.qty, t.gross_amt, j.voucher_id, j.dr_amt, t.mrpbeforetax FROM ItemTran t JOIN journal j ON t.JournalID = j.hID WHERE t.hID > 900"))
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
