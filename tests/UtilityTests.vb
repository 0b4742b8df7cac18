Imports NUnit.Framework
Imports HisabSys
Imports HisabSys.DataMaster

''' <summary>The List-tables, Entry-level and Utility jobs that rest on the template's own tables, views and procedures, as
''' a user runs them (EntryTests' company and menu driver, admin logged in): List Master, GST Information, the retail sale, Discharge,
''' Manufacturing Journal, Expiry Adjust, Year Ending, the imports from another company and Export to IQVIA. The company
''' holds an item bought in two batches, one of them part sold, a customer with details and a purchase return voucher.</summary>
<TestFixture>
Public Class UtilityTests
    Private Shared Item As Integer, Import As String, Others As New List(Of String)

    Private Shared Sub Proc(name As String, ParamArray v As Object())
        Dim ps = oSQL.Paramertic.MkParam3Collection(100)
        For i = 0 To v.Length - 1 Step 3
            ps.Add(oSQL.Paramertic.MkParam(CStr(v(i)), CType(v(i + 1), SqlDbType), v(i + 2)))
        Next
        oSQL.Paramertic.RunStored(name, eConnString.BussinessOrData, ps, -100)
        Assert.AreEqual(True, ps(0).Value, CStr(ps(2).Value))
    End Sub

    ' A bill as the entry screens save it (usp_AddPurchaseSale), with its item line of the batch when one is given.
    Private Shared Sub Bill(entry As String, voucher As String, dr As Integer, cr As Integer, amt As Decimal, side As Integer, Optional batch As String = Nothing, Optional qty As Decimal = 0, Optional expiry As Date = Nothing)
        Proc("usp_AddPurchaseSale", "@journal_dt", SqlDbType.NVarChar, New Date(2024, 5, 10).ToString("D", oLIB.CULTURE.GetIndia), "@EntryType", SqlDbType.Char, entry,
             "@entryScreen", SqlDbType.Char, entry, "@voucher_id", SqlDbType.NVarChar, voucher, "@DrAccID", SqlDbType.Int, dr, "@CrAccID", SqlDbType.Int, cr,
             "@dr_amt", SqlDbType.Decimal, amt, "@dr_side", SqlDbType.Int, side, "@create_user", SqlDbType.Int, 1)
        If batch Is Nothing Then Return
        Dim j = oSQL.openQuery("SELECT TOP 2 hID, journalGUID FROM journal ORDER BY hID DESC").Rows(1)
        Proc("usp_InsertItemTran", "@JournalID", SqlDbType.Int, j("hID"), "@journalGUID", SqlDbType.Char, j("journalGUID"), "@ItemID", SqlDbType.Int, Item,
             "@batch", SqlDbType.NVarChar, batch, "@expdt", SqlDbType.Date, expiry, "@qty", SqlDbType.Decimal, qty, "@totqty", SqlDbType.Decimal, qty,
             "@totSaleQty", SqlDbType.Decimal, qty, "@billRate", SqlDbType.Decimal, amt / qty, "@prate", SqlDbType.Decimal, 40D, "@mrpall", SqlDbType.Decimal, 150D, "@gross_amt", SqlDbType.Decimal, amt,
             "@TaxableAmt", SqlDbType.Decimal, amt, "@NetAmt", SqlDbType.Decimal, amt, "@dr_side", SqlDbType.Int, side, "@referance", SqlDbType.VarChar, batch,
             "@isvalid", SqlDbType.Bit, 1, "@itemtype", SqlDbType.Int, 2, "@create_user", SqlDbType.Int, 1)
    End Sub

    <OneTimeSetUp>
    Public Sub OpenCompany()
        EntryTests.OpenCompany()
        Import = Nothing
        SystemData.Master.SetMainForm(EntryTests.Main) ' Sub Main's main window with its wall panel, which the options' wallpaper preview paints from
        SystemData.MainForm.WallColorsOn = True
        Dim failed = FormsTests.WithWatch(AddressOf Stock, Nothing, Nothing) ' an error box of the data layer is a failure
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
    End Sub

    Private Shared Sub Stock()
        ' the item and the customer as their windows make them: unit, bin General, 12 % GST; credit limit 0
        Proc("usp_AddSimpleUnit", "@UnitName", SqlDbType.NVarChar, "Bottle", "@UnitSymbol", SqlDbType.NVarChar, "BTL", "@create_user", SqlDbType.Int, 1) ' unit 1
        Proc("usp_AddItems", "@nm", SqlDbType.NVarChar, "Utility Syrup", "@unitID", SqlDbType.Int, 1, "@mfgID", SqlDbType.Int, 79, "@BinID", SqlDbType.Int, 78, "@taxID", SqlDbType.Int, 43, "@create_user", SqlDbType.Int, 1)
        Item = CInt(oSQL.Run.GetValue("SELECT hID FROM items WHERE nm = 'Utility Syrup'"))
        Proc("usp_AddCustomerVendor", "@nm", SqlDbType.NVarChar, "Utility Customer", "@underGroupID", SqlDbType.Int, 35, "@PrimaryLavelID", SqlDbType.Int, 35,
             "@is_ledger", SqlDbType.Int, 1, "@T1", SqlDbType.VarChar, "98300 12345", "@N1", SqlDbType.Int, 0, "@N2", SqlDbType.Int, 0, "@id1", SqlDbType.Int, 77)
        Bill("Purchase", "P-1", 30, 36, 200D, 1, "EXP-A", 5D, New Date(2024, 6, 30)) ' a batch that expires within the year
        Bill("Purchase", "P-2", 30, 36, 400D, 1, "LIVE-B", 10D, New Date(2026, 12, 31))
        Bill("Sales", "S-1", 29, 35, 240D, 0, "LIVE-B", 4D, New Date(2026, 12, 31)) ' 6 of it left
        Bill("PurchaseReturn", "PR-9", 36, 30, 0D, 1)
    End Sub

    <OneTimeTearDown>
    Public Sub DeleteCompany()
        EntryTests.DeleteCompany()
        For Each c In Others : TestCompany.Delete(c) : Next
        Others.Clear()
    End Sub

    Private Shared Function Said() As String
        Return String.Join(vbLf, EntryTests.Said)
    End Function

    ''' <summary>A new company, closed, that a Utility job takes as its target.</summary>
    Private Shared Function Target(name As String, start As Date) As String
        Dim c = SystemData.Company.Master.CreateNewCompanyThermo(name, start)
        Assert.IsNotEmpty(c)
        Others.Add(c)
        Return c
    End Function

    ''' <summary>The entry of a list window (frmLOOKList) whose first column reads text, double-clicked.</summary>
    Private Shared Sub Look(l As Form, text As String)
        Dim lv = EntryTests.Ctl(Of ListView)(l, "LstView1")
        Dim it = lv.Items.Cast(Of ListViewItem).First(Function(i) i.Text.Trim = text)
        it.Selected = True : lv.FocusedItem = it
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lv, {EventArgs.Empty})
    End Sub

    ' List Master (its hidden List-tables item): a route is added, found again with Find and renamed with Edit, Save.
    <Test>
    Public Sub ListMasterEntryIsAddedAndEdited()
        EntryTests.Menu("ToolStripMenuItem9_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"ListMaster", Sub(f)
                                EntryTests.Click(f, "btnAdd")
                                EntryTests.Type(f, "txtNM", "North Zone")
                                EntryTests.Pick(f, "cboUnderGroup", "Route")
                                EntryTests.Click(f, "btnEdit") ' Save
                                EntryTests.Click(f, "btnFind")
                                EntryTests.Click(f, "btnEdit") ' Edit
                                EntryTests.Type(f, "txtNM", "North Zone Route")
                                EntryTests.Click(f, "btnEdit") ' Save
                            End Sub},
             {"frmLOOKList", Sub(l) Look(l, "North Zone")}})
        Assert.IsEmpty(Said, Said)
        Assert.AreEqual("North Zone Route|2|1", oSQL.Run.GetValue("SELECT nm + '|' + CONVERT(varchar(10), underGroupID) + '|' + CONVERT(varchar(10), edit_user) FROM ListMaster WHERE hID > 100 AND underGroupID = 2"))
    End Sub

    ' Items/Products: an item whose name holds a bracket is added, then found again with Find, its name typed into the
    ' item search: the search lists it and the user picks it.
    <Test>
    Public Sub ItemWithABracketInItsNameIsFoundByItsName()
        Dim listed = -1
        EntryTests.Menu("ItemsProductsToolStripMenuItem_Click_1", New Dictionary(Of String, Action(Of Form)) From {
             {"frmItems1", Sub(f)
                               EntryTests.Click(f, "btnAdd")
                               EntryTests.Type(f, "txtNM", "Utility Drops [10 ml]")
                               EntryTests.Type(f, "txtHSN", "3004")
                               EntryTests.Pick(f, "cboUnit", "BTL")
                               EntryTests.Pick(f, "cboTaxType", "12% GST")
                               EntryTests.Click(f, "btnEdit") ' Save
                               EntryTests.Click(f, "btnFind")
                           End Sub},
             {"frmSEARCH_List", Sub(l)
                                    Dim box = EntryTests.Ctl(Of Control)(l, "txtFIND1"), lb = EntryTests.Ctl(Of ListBox)(l, "ListBox1")
                                    EntryTests.Type(l, "txtFIND1", "Utility Drops [")
                                    GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {New KeyEventArgs(Keys.OemOpenBrackets)})
                                    listed = lb.Items.Count
                                    lb.SelectedIndex = 0
                                    GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lb, {EventArgs.Empty})
                                End Sub}})
        Assert.IsEmpty(Said, Said)
        Assert.AreEqual(1, listed)
    End Sub

    ' HSN (the window of the item codes' HSN rows): the row of the item's code 3004 edited to 3005, with a description,
    ' unit and tax rate, Save: the item takes the new code.
    <Test>
    Public Sub HsnCodeEditedReachesTheItem()
        oSQL.Run.NonQuery("UPDATE items SET itemcode = '3004' WHERE hID = " & Item)
        EntryTests.Run(Sub()
                           Using f As New HisabGST.HSN : f.ShowDialog() : End Using
                       End Sub, New Dictionary(Of String, Action(Of Form)) From {
             {"HSN", Sub(f)
                         EntryTests.Choose(f, "ListBox1", "3004")
                         EntryTests.Click(f, "btnEdit") ' Edit
                         EntryTests.Type(f, "txtHSN", "3005")
                         EntryTests.Type(f, "txtDescription", "Syrups")
                         EntryTests.Pick(f, "cboUnit", "BTL")
                         EntryTests.Pick(f, "cboTaxType", "12% GST")
                         EntryTests.Click(f, "btnEdit") ' Save
                     End Sub}})
        Assert.IsEmpty(Said, Said)
        Assert.AreEqual("3005", oSQL.Run.GetValue("SELECT RTRIM(itemcode) FROM items WHERE hID = " & Item))
    End Sub

    ' List-tables > Others > GST Information: saved once with the state picked, then opened again (the state shown as
    ' saved), the phone changed and saved again.
    <Test>
    Public Sub GstInformationIsSavedTwice()
        EntryTests.Menu("GSTInformationToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmGstInfo", Sub(f)
                                EntryTests.Type(f, "TxtGstNo", "19AAACV1234F1Z2")
                                EntryTests.Type(f, "TxtLoginName", "Utility Traders Pvt Ltd")
                                EntryTests.Pick(f, "CboStateCode", "19-West Bengal")
                                EntryTests.Type(f, "TxtPhone", "033 2222 1111")
                                EntryTests.Click(f, "btnSave")
                            End Sub}})
        Assert.AreEqual("Data Saved", Said)
        Dim shown = ""
        EntryTests.Menu("GSTInformationToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmGstInfo", Sub(f)
                                shown = EntryTests.Ctl(Of ComboBox)(f, "CboStateCode").Text
                                EntryTests.Type(f, "TxtPhone", "033 2222 9999")
                                EntryTests.Click(f, "btnSave")
                            End Sub}})
        Assert.AreEqual("Data Saved", Said)
        Assert.AreEqual("19-West Bengal", shown)
        Assert.AreEqual("19|033 2222 9999", oSQL.Run.GetValue("SELECT CONVERT(varchar(10), Stcd) + '|' + Ph FROM GSTinfo"))
        Assert.AreEqual(1, oSQL.Run.GetValue("SELECT COUNT(*) FROM GSTinfo"))
    End Sub

    ' Entry-level > Manufacturing Journal, once System > General/Options has the business type Manufacturing: a voucher
    ' is added and saved; opened again it shows, its narration is edited and saved again, and an Additional Cost of 73
    ' shows in its expenses and its expense total.
    <Test>
    Public Sub ManufacturingVoucherIsSavedAndReopened()
        EntryTests.Menu("GeneralOptionsToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmGeneralOptions", Sub(f)
                                       EntryTests.Click(f, "btnEdit")
                                       EntryTests.Pick(f, "cboBusinessType", "Manufacturing")
                                       EntryTests.Ctl(Of Control)(f, "txtBillSuffix").Focus()
                                       EntryTests.Click(f, "btnEdit") ' Save
                                   End Sub}})
        Assert.IsEmpty(Said, Said)
        EntryTests.Menu("ManufacturingJournalToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmManufacturingJournal", Sub(f)
                                             EntryTests.Click(f, "btnAdd")
                                             CType(EntryTests.Ctl(Of Control)(f, "dtJournalDt"), Object).Value = New Date(2024, 12, 15)
                                             EntryTests.Type(f, "txtNarration", "Batch 1")
                                             EntryTests.Click(f, "btnEdit") ' Save
                                         End Sub}})
        Assert.IsEmpty(Said, Said)
        Dim shown = "", cost = ""
        EntryTests.Menu("ManufacturingJournalToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmManufacturingJournal", Sub(f)
                                             shown = EntryTests.Ctl(Of Control)(f, "txtNarration").Text
                                             EntryTests.Click(f, "btnEdit") ' Edit
                                             EntryTests.Type(f, "txtNarration", "Batch 1 packed")
                                             EntryTests.Click(f, "btnEdit") ' Save
                                             EntryTests.Click(f, "btnAdditionalCost")
                                             cost = EntryTests.Ctl(Of DataGridView)(f, "DataGridView3").Rows.Count & "|" & EntryTests.Ctl(Of Control)(f, "TxtTotalExpense").Text
                                         End Sub},
             {"frmAddlExp", Sub(f)
                                EntryTests.Click(f, "btnAdd")
                                EntryTests.Pick(f, "cboDrAc", "Manufacturing Expences")
                                EntryTests.Type(f, "txtDrAmt", "73")
                                EntryTests.Click(f, "btnEdit") ' Save
                            End Sub}})
        Assert.IsEmpty(Said, Said)
        Assert.AreEqual("Batch 1", shown.Trim)
        Assert.AreEqual("1|73.00", cost)
        Dim dt = oSQL.openQuery("SELECT journal_remarks, DrAccID, voucher_no, ItemsConsume, ItemsProduce, ManufacuringExpense FROM journal WHERE entryScreen = 'Manufacturing' AND EntryType = 'Manufacturing' ORDER BY dr_side")
        Assert.AreEqual(2, dt.Rows.Count)
        Assert.AreEqual({"Batch 1 packed", "50", "1", "0", "0", "73"}, dt.Rows(0).ItemArray.Select(Function(v) CStr(If(TypeOf v Is Decimal, CDec(v).ToString("0"), v)).Trim).ToArray())
    End Sub

    ' Entry-level > Sales Register, once System > General/Options has the business type Nursing Home: the retail medicine
    ' window; a bill to Utility Customer with a line of 3 x 45.50 of the batch LIVE-B (12 % GST) entered in its details; as
    ' the details close, the bill's amount 136.50 and GST 16.38 are posted to the paisa and the customer's balance rises by
    ' 153, the bill rounded once.
    <Test>
    Public Sub RetailMedicineBillPostsItsTotalAndGst()
        EntryTests.Menu("GeneralOptionsToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmGeneralOptions", Sub(f)
                                       EntryTests.Click(f, "btnEdit")
                                       EntryTests.Pick(f, "cboBusinessType", "Nursing Home")
                                       EntryTests.Ctl(Of Control)(f, "txtBillSuffix").Focus()
                                       EntryTests.Click(f, "btnEdit") ' Save
                                   End Sub}})
        Assert.IsEmpty(Said, Said)
        Dim cus = oSQL.Run.GetValue("SELECT hID FROM acclist WHERE nm = 'Utility Customer'"), balance = Function() CDec(oSQL.Run.GetValue("SELECT ISNULL(SUM(NetBalance), 0) FROM AccBal WHERE accID = " & cus))
        Dim cus0 = balance()
        EntryTests.Menu("SalesRegisterToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmSalesMedicineRetail", Sub(f)
                                            EntryTests.Click(f, "btnAdd")
                                            EntryTests.Pick(f, "cboCrAc", "Utility Customer")
                                            EntryTests.Click(f, "btnEdit") ' Save
                                            EntryTests.Click(f, "btnOpenDetails")
                                        End Sub},
             {"frmItemListsStockGrid", Sub(l) EntryTests.Row(l, "nm", "Utility Syrup")},
             {"frmLOOKList", Sub(l) Look(l, "LIVE-B")},
             {"GaldatecMedicineRetailGST", Sub(f)
                                               EntryTests.Click(f, "btnAdd")
                                               GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(EntryTests.Ctl(Of Control)(f, "lblBillRate"), {EventArgs.Empty}) ' opens the rate box
                                               EntryTests.Type(f, "txtBillRate", "45.50")
                                               EntryTests.Type(f, "txtQty", "3")
                                               EntryTests.Click(f, "btnEdit") ' Save
                                           End Sub}})
        ' the admin holds every right, the bound to today's date too: a bill in this past year warns as its date is left
        EntryTests.Said.RemoveAll(Function(m) m = "You are not authorised to add sales other than system date")
        Assert.IsEmpty(Said, Said)
        Dim bill = oSQL.openQuery("SELECT j.dr_amt, d.tax_amt FROM journal j INNER JOIN journalDetails d ON d.journalGUID = j.journalGUID WHERE j.EntryType = 'Sales' AND j.dr_side = 0 AND j.CrAccID = " & cus).Rows(0)
        Assert.AreEqual({136.5D, 16.38D, cus0 + 153D}, {CDec(bill(0)), CDec(bill(1)), balance()}) ' 3 x 45.50 + 12 %, rounded once
    End Sub

    ' Entry-level > Discharge for a patient made in List-tables > Patient: the first certificate with its number typed,
    ' then a second one, whose age, sex and address come from the patient as the patient is picked.
    <Test>
    Public Sub DischargeCertificateOfAPickedPatientIsSaved()
        EntryTests.Menu("PatientToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmPatient", Sub(f)
                                EntryTests.Click(f, "btnAdd")
                                EntryTests.Type(f, "txtNM", "Meena Das")
                                EntryTests.Type(f, "TxtAddress", "12 Lake Road")
                                EntryTests.Type(f, "txtCrPeriod", "45")
                                EntryTests.Pick(f, "cboSEX", "Female")
                                EntryTests.Click(f, "btnEdit") ' Save
                            End Sub}})
        Assert.IsEmpty(Said, Said)
        Dim certificate = Function(number As String) New Action(Of Form)(
            Sub(f)
                EntryTests.Click(f, "btnAdd")
                EntryTests.Pick(f, "cboPatient", "Meena Das")
                EntryTests.Type(f, "txtCertificateNo", number) ' the patient box is left: its details are read
                EntryTests.Pick(f, "cboDr", "N/A")
                EntryTests.Type(f, "cboWeeks", "2")
                EntryTests.Click(f, "btnEdit") ' Save
            End Sub)
        EntryTests.Menu("DischargeToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {{"frmDischarge", certificate("101")}})
        Assert.IsEmpty(Said, Said)
        EntryTests.Menu("DischargeToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {{"frmDischarge", certificate("")}})
        Assert.IsEmpty(Said, Said)
        Assert.AreEqual("102|Meena Das|45|Female|12 Lake Road", oSQL.Run.GetValue("SELECT RTRIM(CertificateNo) + '|' + PatientName + '|' + RTRIM(age) + '|' + RTRIM(sex) + '|' + RTRIM(Address) FROM Discharge WHERE hID = (SELECT MAX(hID) FROM Discharge)"))
    End Sub

    ' The hidden View-level item Expiry Adjust at a time, behind its password: the batches expiring by the year's end are
    ' searched and written off into the purchase return voucher PR-9.
    <Test>
    Public Sub ExpiredBatchIsWrittenOffIntoThePurchaseReturn()
        EntryTests.Menu("ExpiryAdjustAtATimeToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmPasswordCheck", Sub(f)
                                      EntryTests.Type(f, "txtPassword", "<SUPPORT_PASSWORD>")
                                      EntryTests.Click(f, "btnExit")
                                  End Sub},
             {"frmExpiryAdjustmant", Sub(f)
                                         CType(EntryTests.Ctl(Of Control)(f, "dtExpDt"), Object).Value = New Date(2024, 12, 31)
                                         EntryTests.Click(f, "btnSearch")
                                         EntryTests.Type(f, "txtVoucherID", "PR-9")
                                         EntryTests.Click(f, "btnSaveDetails")
                                     End Sub}})
        Assert.AreEqual("Completed successfully", Said)
        Assert.AreEqual("EXP-A|5", oSQL.Run.GetValue("SELECT RTRIM(t.referance) + '|' + CONVERT(varchar(10), CONVERT(int, SUM(t.qty))) FROM ItemTran t INNER JOIN journal j ON t.JournalID = j.hID WHERE j.voucher_id = 'PR-9' AND t.remarks = 'Expiry' AND t.dr_side = 0 GROUP BY t.referance"))
    End Sub

    ' Utility > Year Ending from this company into a new empty one: Import All carries the closing stock of the batch
    ' LIVE-B (10 bought, the rest sold) into the new year's opening stock voucher at its purchase rate.
    <Test>
    Public Sub YearEndingCarriesTheClosingStock()
        Dim co2 = Target("Utility Next Year", New Date(2025, 4, 1))
        EntryTests.Menu("YearEndingToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmYearEnding", Sub(f)
                                   EntryTests.Type(f, "txtSourceDatabase", EntryTests.Co)
                                   EntryTests.Type(f, "txtTargetDatabase", co2)
                                   CType(EntryTests.Ctl(Of Control)(f, "dtJournalDt"), Object).Value = New Date(2025, 4, 1)
                                   EntryTests.Click(f, "btnSubmit")
                               End Sub}})
        Assert.AreEqual("Completed Successfully", Said)
        Dim db = "hisab" & co2 & ".dbo.", left = CInt(oSQL.Run.GetValue("SELECT SUM(SignedSaleQty) FROM ItemTran WHERE referance = 'LIVE-B'"))
        Assert.AreEqual(left & "|40|" & left * 40, oSQL.Run.GetValue("SELECT CONVERT(varchar(10), CONVERT(int, qty)) + '|' + CONVERT(varchar(10), CONVERT(int, prate)) + '|' + CONVERT(varchar(10), CONVERT(int, gross_amt)) FROM " & db & "ItemTran WHERE referance = 'LIVE-B'"))
        Assert.AreEqual(oSQL.Run.GetValue("SELECT SUM(gross_amt) FROM " & db & "ItemTran"), oSQL.Run.GetValue("SELECT dr_amt FROM " & db & "journal WHERE entryScreen = 'OpenStock' AND dr_side = 1"))
        Assert.AreEqual(Item, oSQL.Run.GetValue("SELECT hID FROM " & db & "items WHERE nm = 'Utility Syrup'"))
    End Sub

    ' Utility > Query Analiser: a select of the column createTime runs into the grid (CREATE inside a column's name is no
    ' statement that changes the data).
    <Test>
    Public Sub QueryAnaliserRunsASelectOfCreateTime()
        Dim rows = 0
        EntryTests.Menu("QueryAnaliserToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"QueryAnaliser", Sub(f)
                                   EntryTests.Type(f, "TextBoxQuery", "SELECT nm, createTime FROM items WHERE nm = 'Utility Syrup'")
                                   EntryTests.Click(f, "btnRun")
                                   Dim grid = TryCast(CType(EntryTests.Ctl(Of Control)(f, "GridControl1"), Object).DataSource, BindingSource)
                                   If grid IsNot Nothing Then rows = grid.Count
                               End Sub}})
        Assert.IsEmpty(Said, Said)
        Assert.AreEqual(1, rows)
    End Sub

    ' Utility > Import > Import From Another Hisab Database, Import All into a new company: the lists with the account
    ' and item details, and the vouchers with their lines.
    <Test, Order(1)>
    Public Sub ImportFromAnotherCompanyCopiesListsAndVouchers()
        Import = Target("Utility Import Target", New Date(2024, 4, 1))
        EntryTests.Menu("ImportFromAnotherHisabDatabaseToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmImportAnotherByType", Sub(f)
                                            EntryTests.Type(f, "txtSourceDatabase", EntryTests.Co)
                                            EntryTests.Type(f, "txtTargetDatabase", Import)
                                            EntryTests.Ctl(Of RadioButton)(f, "RadioButton2").Checked = True ' Import All
                                            EntryTests.Click(f, "btnSubmit")
                                        End Sub}})
        StringAssert.StartsWith("Source Database of " & EntryTests.Co, Said)
        StringAssert.EndsWith("Completed Successfully", Said)
        Dim db = "hisab" & Import & ".dbo."
        Assert.AreEqual("98300 12345", oSQL.Run.GetValue("SELECT d.T1 FROM " & db & "accDetails d INNER JOIN " & db & "acclist a ON d.accID = a.hID WHERE a.nm = 'Utility Customer'"))
        Assert.AreEqual(1, oSQL.Run.GetValue("SELECT COUNT(*) FROM " & db & "ItemDetails WHERE itemID = " & Item))
        Assert.AreEqual(oSQL.Run.GetValue("SELECT COUNT(*) FROM journal"), oSQL.Run.GetValue("SELECT COUNT(*) FROM " & db & "journal"))
        Assert.AreEqual(oSQL.Run.GetValue("SELECT SUM(qty) FROM ItemTran"), oSQL.Run.GetValue("SELECT SUM(qty) FROM " & db & "ItemTran"))
    End Sub

    ' Utility > Import > Import New Transaction after a sale made since the import above: the sale and its line arrive,
    ' and with the target opened (Company > Open) its Sales Register shows the sale with its total.
    <Test, Order(2)>
    Public Sub ImportNewTransactionBringsTheLaterSale()
        If Import Is Nothing Then Assert.Ignore("needs the company the import above made")
        Bill("Sales", "S-2", 29, 35, 120D, 0, "LIVE-B", 2D, New Date(2026, 12, 31))
        EntryTests.Menu("ImportNewTransactionToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmImportNewTransaction", Sub(f)
                                             EntryTests.Type(f, "TxtPassCode", "PASSCODE")
                                             EntryTests.Type(f, "txtSourceDatabase", EntryTests.Co)
                                             EntryTests.Type(f, "txtTargetDatabase", Import)
                                             EntryTests.Click(f, "btnSubmit")
                                         End Sub}})
        StringAssert.EndsWith("Completed Successfully", Said)
        Dim db = "hisab" & Import & ".dbo."
        Assert.AreEqual(2, oSQL.Run.GetValue("SELECT COUNT(*) FROM " & db & "journal WHERE voucher_id = 'S-2'"))
        Assert.AreEqual(2, oSQL.Run.GetValue("SELECT SUM(t.qty) FROM " & db & "ItemTran t INNER JOIN " & db & "journal j ON t.JournalID = j.hID WHERE j.voucher_id = 'S-2'"))
        Dim open = Sub(co As String) EntryTests.Menu("OpenCompanyToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmOPENCO", Sub(f)
                               EntryTests.Ctl(Of ListView)(f, "lstViewCO1").Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text.Trim = co).Selected = True
                               EntryTests.Click(f, "btnOK1")
                           End Sub}})
        Dim shown = ""
        open(Import)
        Try
            Assert.AreEqual(Import, SystemData.Company.Master.CurCode)
            EntryTests.Menu("SalesRegisterToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
                 {"SalesGST", Sub(f) shown = EntryTests.Ctl(Of Control)(f, "txtVouNum").Text.Trim & "|" & EntryTests.Ctl(Of Control)(f, "txtGrossSales").Text}})
        Finally
            open(EntryTests.Co)
        End Try
        Assert.AreEqual("S-2|120.00", shown)
    End Sub

    ' Utility > Import > Export to IQVIA: the settings saved, then Generate Txt writes the company (D) and product (P)
    ' files, each as CSV and text, through the save dialogs.
    <Test>
    Public Sub ExportToIqviaSavesItsSettingsAndWritesItsFiles()
        Dim folder = IO.Path.Combine(SqlServerStandIn.Home, "iqvia") & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(folder)
        Dim saved = Environment.CurrentDirectory ' the folder the save dialogs start in (the program's, under Mono)
        For Each old In IO.Directory.GetFiles(saved, "?RT100*") : IO.File.Delete(old) : Next
        EntryTests.Menu("ExportToIQVIAToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmIQVIA", Sub(f)
                              EntryTests.Pick(f, "CboFrequency", "Monthly")
                              EntryTests.Pick(f, "CboSAS", "Yes")
                              EntryTests.Pick(f, "CboSale", "Yes")
                              EntryTests.Pick(f, "CboPurchase", "No")
                              EntryTests.Type(f, "TxtRetailerID", "RT100")
                              EntryTests.Type(f, "TxtLoginID", "alpha")
                              EntryTests.Type(f, "TxtPassword", "secret1")
                              CType(EntryTests.Ctl(Of Control)(f, "dtFromDate"), Object).Value = New Date(2024, 4, 1)
                              CType(EntryTests.Ctl(Of Control)(f, "dtToDate"), Object).Value = New Date(2025, 3, 31)
                              EntryTests.Type(f, "TxtPath", folder)
                              EntryTests.Click(f, "btnSave")
                              EntryTests.Click(f, "btnGenerate")
                          End Sub},
             {"DialogForm", Sub(d) d.AcceptButton.PerformClick()}}) ' each file's Save dialog, as it proposes the file
        Assert.AreEqual("Data Saved" & vbLf & "Text file exported", Said)
        Assert.AreEqual("Monthly|Yes|Yes|No|RT100", oSQL.Run.GetValue("SELECT DataFrequency + '|' + SAS + '|' + Sale + '|' + Purchase + '|' + RetailerID FROM ExportOption"))
        Dim files = IO.Directory.GetFiles(saved, "?RT100*").Select(Function(x) IO.Path.GetFileName(x).Substring(0, 1) & IO.Path.GetExtension(x)).OrderBy(Function(x) x)
        Assert.AreEqual({"D.csv", "D.txt", "P.csv", "P.txt"}, files.ToArray())
        StringAssert.Contains("Utility Syrup", IO.File.ReadAllText(IO.Directory.GetFiles(saved, "PRT100*.csv")(0))) ' the product file lists the item
    End Sub
End Class
