Imports NUnit.Framework
Imports HisabSys
Imports HisabSys.DataMaster

''' <summary>Jobs of the masters, entries and system menus run to their result as a user runs them, through the main
''' window's menu handler (EntryTests.Menu) in a company as the entry tests make it, with the item bought and sold there.</summary>
<TestFixture>
Public Class FormJobTests
    Private Shared Item As Object

    <OneTimeSetUp>
    Public Shared Sub OpenCompany()
        EntryTests.OpenCompany()
        Call New EntryTests().ItemIsBoughtAndSoldWithItsLinesAndLedgers() ' Test Soap, bought on bill P-1 and sold
        Item = oSQL.Run.GetValue("SELECT hID FROM ItemsList WHERE nm = 'Test Soap'")
    End Sub

    <OneTimeTearDown>
    Public Shared Sub DeleteCompany()
        EntryTests.DeleteCompany()
    End Sub

    ' Utility > View Options: the viewer shows the system, database and licence values (not its designer texts), the
    ' project code and theme makers stay hidden outside developing mode, and the Win and Dos report makers open.
    <Test>
    Public Sub ViewOptionsShowsTheValuesAndOpensTheReportMakers()
        Dim seen As New List(Of String), opened As New List(Of String), mark As Action(Of Form) = Sub(f) opened.Add(f.GetType.Name)
        EntryTests.Menu("ViewOptionsToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmSystemDataView", Sub(f)
                                       seen.AddRange({"LabelSp8", "LabelSp131", "LabelSp4", "LabelSp2", "LabelSp285"}.Select(Function(n) EntryTests.Ctl(Of Control)(f, n).Text))
                                       seen.AddRange({"btnProjCodeGenerator", "btnThememaker"}.Select(Function(n) EntryTests.Ctl(Of Control)(f, n).Visible.ToString))
                                       EntryTests.Click(f, "btnWinRepo")
                                       EntryTests.Click(f, "btnDosRepo")
                                   End Sub},
             {"frmWinReport", mark}, {"frmDosReport", mark}})
        Assert.IsEmpty(EntryTests.Said, String.Join(vbLf, EntryTests.Said))
        ' product, business catalog, the start's licence mode and permit date, the backup file (the last part the window fills)
        Assert.AreEqual({"Hisab GST", "hisab", "HisabKeyGen", "20271231", "hisab.bak", "False", "False"}, seen)
        Assert.AreEqual({"frmWinReport", "frmDosReport"}, opened)
    End Sub

    ' List-tables > Customers: a customer added, then Edit, a new contact and a PDF document picked in the file dialog,
    ' Save: the edit is stored, the route, group and state the customer had stay, and the document is copied into the
    ' install folder's Documents.
    <Test>
    Public Sub CustomerEditIsSaved()
        Dim pdf = IO.Path.Combine(IO.Directory.CreateDirectory(IO.Path.Combine(SqlServerStandIn.Home, "papers")).FullName, "gst cert.pdf")
        IO.File.WriteAllText(pdf, "%PDF-1.4")
        IO.Directory.CreateDirectory(SystemData.Master.HisabHome & "Documents") ' as ./hisab makes it beside HisabGST.exe; here the program's folder is the runner's
        EntryTests.Menu("ToolStripMenuItemCustomer_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmCustomer", Sub(f)
                                 EntryTests.Click(f, "btnAdd")
                                 EntryTests.Type(f, "txtNM", "Ravi Medicals")
                                 EntryTests.Click(f, "btnEdit")
                                 EntryTests.Click(f, "btnEdit") ' Edit
                                 EntryTests.Type(f, "txtContact", "9830012345")
                                 EntryTests.Click(f, "btnOpenFile")
                                 EntryTests.Click(f, "btnEdit") ' Save
                             End Sub},
             {"DialogForm", Sub(d) ' Mono's file dialog: the file name typed, Open
                                d.Controls.OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = pdf
                                d.CancelButton = Nothing ' not pressed after Open as the window closes
                                d.Controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                            End Sub}})
        Assert.IsEmpty(EntryTests.Said, String.Join(vbLf, EntryTests.Said))
        Assert.AreEqual("9830012345|77|35|19", oSQL.Run.GetValue("SELECT RTRIM(d.T1) + '|' + CONVERT(varchar(9), d.id1) + '|' + CONVERT(varchar(9), a.underGroupID) + '|' + CONVERT(varchar(9), a.StateCode)" &
                                                               " FROM acclist a INNER JOIN accDetails d ON d.accID = a.hID WHERE a.nm = 'Ravi Medicals'"))
        Dim doc = CStr(oSQL.Run.GetValue("SELECT d.T7 FROM acclist a INNER JOIN accDetails d ON d.accID = a.hID WHERE a.nm = 'Ravi Medicals'")).Trim
        Dim copy = SystemData.Master.HisabHome & "Documents\" & doc
        Assert.IsTrue(IO.File.Exists(copy), doc) : IO.File.Delete(copy) ' the runner's folder keeps no copy
    End Sub

    ' Entry-level > Service > Service Provide: a bill to the customer with a line of 1 x 45.50 entered in its details; as
    ' the details close, the bill's total is posted to the journal, to the paisa.
    <Test>
    Public Sub ServiceBillPostsItsTotal()
        EntryTests.Menu("ServiceProvideToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmServiceProvide", Sub(f)
                                       EntryTests.Click(f, "btnAdd")
                                       EntryTests.Pick(f, "cboCrAc", "Customer")
                                       EntryTests.Click(f, "btnEdit")
                                       EntryTests.Click(f, "btnOpenDetails")
                                   End Sub},
             {"frmServiceTran", Sub(f)
                                    EntryTests.Pick(f, "cboItem", "Test Soap")
                                    EntryTests.Type(f, "txtQty", "1")
                                    EntryTests.Type(f, "txtRate", "45.50")
                                    EntryTests.Click(f, "btnAdd")
                                End Sub},
             {"CustomerListRoute", Sub(l) EntryTests.Row(l, "nm", "Customer")}}) ' as the bill's window closes: Mono validates all its boxes, the route's too
        Assert.IsEmpty(EntryTests.Said, String.Join(vbLf, EntryTests.Said))
        Assert.AreEqual(45.5D, oSQL.Run.GetValue("SELECT dr_amt FROM journal WHERE EntryType = 'ServiceOutward' AND CrAccID = 35"))
    End Sub

    ' Entry-level > Purchase Register: the saved bill P-1 shown as the window opens, Open Details lists its line, and
    ' closing the details saves the bill again without an error.
    <Test>
    Public Sub SavedPurchaseReopensItsLines()
        Dim bill = "", lines = ""
        EntryTests.Menu("PurchaseRegisterToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmPurchaseMedicineWholesale", Sub(f)
                                                  bill = EntryTests.Ctl(Of Control)(f, "txtVouNum").Text.Trim
                                                  EntryTests.Click(f, "btnOpenDetails")
                                              End Sub},
             {"frmPurTranWholesaleGST", Sub(f) lines = String.Join(";", EntryTests.Ctl(Of DataGridView)(f, "DataGridView1").Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).FormattedValue & "," & r.Cells(1).FormattedValue).Where(Function(l) l <> ","))}})
        Assert.IsEmpty(EntryTests.Said, String.Join(vbLf, EntryTests.Said))
        Assert.AreEqual({"P-1", "Test Soap,10.00"}, {bill, lines})
    End Sub

    ' Entry-level > Stock Journal: a new voucher saved, then its first production line: Test Soap and its purchased batch
    ' picked (its rates come in), 3 of it, Save: the line is stored under the voucher.
    <Test>
    Public Sub StockJournalTakesItsFirstProductionLine()
        EntryTests.Menu("StockJournalToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmStockJournal", Sub(f)
                                     EntryTests.Click(f, "btnAdd")
                                     EntryTests.Click(f, "btnEdit")
                                     EntryTests.Click(f, "btnProduction")
                                 End Sub},
             {"frmItemsProduction", Sub(f)
                                        EntryTests.Click(f, "btnAdd")
                                        EntryTests.Type(f, "txtQty", "3")
                                        EntryTests.Click(f, "btnEdit")
                                    End Sub},
             {"frmItemListGrid", Sub(l) EntryTests.Row(l, "nm", "Test Soap")},
             {"frmLOOKList", AddressOf EntryTests.Batch}})
        Assert.IsEmpty(EntryTests.Said, String.Join(vbLf, EntryTests.Said))
        Assert.AreEqual(3, oSQL.Run.GetValue("SELECT SUM(qty) FROM ItemTran WHERE journalGUID IN (SELECT journalGUID FROM journal WHERE entryScreen = 'StockJournal') AND ItemID = " & Item))
    End Sub

    ' List-tables > Manufacturing: a kit made, then Fill Items: 2 of Test Soap, a quantity typed on the kit's own row
    ' cleared again (left blank), Save Details: the kit is made of the 2 Test Soap.
    <Test>
    Public Sub ManufacturedItemKeepsItsPartsPastABlankQuantity()
        EntryTests.Menu("ManufacturingToolStripMenuItem_Click_1", New Dictionary(Of String, Action(Of Form)) From {
             {"frmManufactItems", Sub(f)
                                      EntryTests.Click(f, "btnAdd")
                                      EntryTests.Type(f, "txtNM", "Soap Kit")
                                      EntryTests.Pick(f, "cboUnit", "PCS")
                                      EntryTests.Ctl(Of ComboBox)(f, "cboTaxType").SelectedIndex = 0
                                      EntryTests.Click(f, "btnEdit")
                                      EntryTests.Click(f, "btnFillItems")
                                  End Sub},
             {"frmFillManufactItems", Sub(f)
                                          Dim parts = CType(EntryTests.Ctl(Of DevExpress.XtraGrid.GridControl)(f, "GridControl1").DataSource, DataTable)
                                          parts.Select("nm LIKE 'Test Soap%'")(0)("qty") = 2
                                          parts.Select("nm LIKE 'Soap Kit%'")(0)("qty") = DBNull.Value
                                          EntryTests.Click(f, "btnSaveDetails")
                                      End Sub}})
        Assert.IsEmpty(EntryTests.Said, String.Join(vbLf, EntryTests.Said))
        Assert.AreEqual(2, oSQL.Run.GetValue("SELECT qty FROM CompositeItems WHERE MasterItemHID = (SELECT hID FROM items WHERE nm = 'Soap Kit') AND ChildItemHID = " & CStr(Item)))
    End Sub

    ' List-tables > Manufacturing: a kit made, then Fill Items: 2 of Test Soap, the list filtered to the kit's own name,
    ' Save Details: the kit is still made of the 2 Test Soap typed before the filter.
    <Test>
    Public Sub ManufacturedItemKeepsItsPartsPastAFilter()
        EntryTests.Menu("ManufacturingToolStripMenuItem_Click_1", New Dictionary(Of String, Action(Of Form)) From {
             {"frmManufactItems", Sub(f)
                                      EntryTests.Click(f, "btnAdd")
                                      EntryTests.Type(f, "txtNM", "Soap Box")
                                      EntryTests.Pick(f, "cboUnit", "PCS")
                                      EntryTests.Ctl(Of ComboBox)(f, "cboTaxType").SelectedIndex = 0
                                      EntryTests.Click(f, "btnEdit")
                                      EntryTests.Click(f, "btnFillItems")
                                  End Sub},
             {"frmFillManufactItems", Sub(f)
                                          CType(EntryTests.Ctl(Of DevExpress.XtraGrid.GridControl)(f, "GridControl1").DataSource, DataTable).Select("nm LIKE 'Test Soap%'")(0)("qty") = 2
                                          EntryTests.Type(f, "TxtBox1", "Box")
                                          EntryTests.Click(f, "btnSearch")
                                          EntryTests.Click(f, "btnSaveDetails")
                                      End Sub}})
        Assert.IsEmpty(EntryTests.Said, String.Join(vbLf, EntryTests.Said))
        Assert.AreEqual(2, oSQL.Run.GetValue("SELECT qty FROM CompositeItems WHERE MasterItemHID = (SELECT hID FROM items WHERE nm = 'Soap Box') AND ChildItemHID = " & CStr(Item)))
    End Sub
End Class
