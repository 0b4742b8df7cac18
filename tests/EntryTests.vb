Imports NUnit.Framework
Imports HisabSys
Imports HisabSys.DataMaster

''' <summary>The Entry-level menu jobs as a user runs them: the main window's menu handler opens the entry form, the user
''' adds a voucher, picks the accounts, types the amounts and saves with the form's own buttons; the stored voucher
''' and the program's own ledger read (AccBal) are checked after.</summary>
<TestFixture>
Public Class EntryTests
    Friend Shared Co As String, Main As HisabGST.aMDIParent_SQL
    Friend Shared ReadOnly Said As New List(Of String)

    <OneTimeSetUp>
    Public Shared Sub OpenCompany()
        Co = TestMain.Open("Entry Test Traders")
        TestMain.LogIn() ' the start (MainSql.Config, Submit) turns logins on, which shows the login: the user logs in as admin
        Main = New HisabGST.aMDIParent_SQL
    End Sub

    <OneTimeTearDown>
    Public Shared Sub DeleteCompany()
        TestMain.Close(Co, Main) : Co = Nothing
    End Sub

    ''' <summary>Runs a menu handler of the main window; each form it opens whose type is named in drive is worked by
    ''' that action once shown, then closed. Message boxes are answered OK and their texts kept in Said.</summary>
    Friend Shared Sub Menu(handler As String, drive As Dictionary(Of String, Action(Of Form)))
        Run(Sub() GetType(HisabGST.aMDIParent_SQL).GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Main, {Main, EventArgs.Empty}), drive)
    End Sub

    ''' <summary>As Menu, for work that opens the window itself.</summary>
    Friend Shared Sub Run(work As Action, drive As Dictionary(Of String, Action(Of Form)))
        Said.Clear()
        Dim failed = FormsTests.WithWatch(work, Nothing,
            Function(f)
                Dim text = BoxText(f)
                If text IsNot Nothing Then
                    Said.Add(text) : f.Later(New MethodInvoker(AddressOf f.Close))
                ElseIf f.GetType.Name = "frmMSG" Then
                    Said.Add(f.Controls.Find("Label1", True)(0).Text)
                    f.ClickLater("btnOK")
                ElseIf drive.ContainsKey(f.GetType.Name) Then
                    f.Later(New MethodInvoker(Sub()
                                                        drive(f.GetType.Name)(f)
                                                        For i = 1 To 2 ' Esc: cancels an entry left unsaved, then closes
                                                            If f.Visible AndAlso f.CancelButton IsNot Nothing Then f.CancelButton.PerformClick() : Application.DoEvents()
                                                        Next
                                                        If f.Visible Then f.Close()
                                                    End Sub))
                Else
                    Return False
                End If
                Return True
            End Function)
        Assert.IsEmpty(failed, String.Join(vbLf, failed) & vbLf & String.Join(vbLf, Said))
    End Sub

    Friend Shared Function Ctl(Of T As Control)(f As Form, name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    Friend Shared Sub Click(f As Form, name As String)
        Dim b = Ctl(Of Button)(f, name)
        b.Focus() ' as the mouse does: the box left behind is validated
        b.PerformClick()
        Application.DoEvents()
    End Sub

    Friend Shared Sub Pick(f As Form, combo As String, account As String)
        Dim c = Ctl(Of ComboBox)(f, combo)
        c.Focus()
        c.SelectedIndex = c.FindStringExact(account)
        Assert.GreaterOrEqual(c.SelectedIndex, 0, account)
    End Sub

    Friend Shared Sub Choose(f As Form, list As String, item As String)
        Dim l = Ctl(Of ListBox)(f, list)
        l.SelectedIndex = l.FindStringExact(item)
        Assert.GreaterOrEqual(l.SelectedIndex, 0, item)
    End Sub

    ''' <summary>A row picked in a list window (its BindingSource obs, read as the window is disposed).</summary>
    Friend Shared Sub Row(f As Form, column As String, value As String)
        Dim obs = CType(f.GetType.GetField("obs", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), BindingSource)
        obs.Position = obs.List.Cast(Of DataRowView).ToList.FindIndex(Function(r) CStr(r(column)).Trim = value)
        Assert.AreEqual(value, CStr(CType(obs.Current, DataRowView)(column)).Trim)
    End Sub

    ''' <summary>The first batch in a batch list (frmLOOKList), double-clicked.</summary>
    Friend Shared Sub Batch(l As Form)
        Dim lv = Ctl(Of ListView)(l, "LstView1")
        lv.Items(0).Selected = True : lv.FocusedItem = lv.Items(0)
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lv, {EventArgs.Empty})
    End Sub

    Friend Shared Sub Type(f As Form, box As String, text As String)
        Dim b = Ctl(Of Control)(f, box)
        b.Focus() : b.Text = text
    End Sub

    ''' <summary>The purchase window: a new bill with its number (the supplier list opens as the date is left), saved, its details opened.</summary>
    Friend Shared Function NewPurchase(vou As String) As Action(Of Form)
        Return Sub(f)
                   Click(f, "btnAdd")
                   Ctl(Of Control)(f, "dtJournalDt").Focus()
                   Type(f, "txtVouNum", vou)
                   Click(f, "btnEdit")
                   Click(f, "btnOpenDetails")
               End Sub
    End Function

    ''' <summary>Sets oOption's fields (name, value, name, value ...) as the options window chooses them; the action returned puts them back.</summary>
    Private Shared Function ChooseOptions(ParamArray chosen As Object()) As Action
        Dim opt = TestMain.Options, fields = Enumerable.Range(0, chosen.Length \ 2).Select(Function(i) GetType(HisabGST.oOption).GetField(CStr(chosen(2 * i)), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)).ToArray()
        Dim old = fields.Select(Function(f) f.GetValue(opt)).ToArray()
        For i = 0 To fields.Length - 1 : fields(i).SetValue(opt, chosen(2 * i + 1)) : Next
        Return Sub()
                   For i = 0 To fields.Length - 1 : fields(i).SetValue(opt, old(i)) : Next
               End Sub
    End Function

    Private Shared Function Balance(acc As Integer) As Decimal
        Dim v = oSQL.Run.GetValue("SELECT NetBalance FROM AccBal WHERE accID = " & acc)
        Return If(v Is Nothing OrElse IsDBNull(v), 0D, CDec(v))
    End Function

    ''' <summary>The texts a sale bill prints, as its preview (frmPRINT_PREVIEW) holds them in its tables.</summary>
    Private Shared Function Printed(p As Form) As List(Of String)
        Dim texts As New List(Of String), pr = p.GetType.GetField("pdPRINTER", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(p)
        Dim add As Action(Of Reports.tDocuTbl) = Nothing
        add = Sub(t)
                  texts.Add(t.Text)
                  t.Cols.ForEach(add)
              End Sub
        For Each l In {"pdRepeat", "pdDocuTable", "pdSummary"}
            CType(pr.GetType.GetField(l, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(pr), List(Of Reports.tDocuTbl)).ForEach(add)
        Next
        Return texts
    End Function

    ''' <summary>The item lines of a voucher (of an order in SalesOrderDetails): item, GST % and GST amount of each.</summary>
    Private Shared Function Gst(journalGUID As Object, Optional lines As String = "ItemTran") As String()
        Return oSQL.openQuery("SELECT i.nm, t.TaxPercent, t.TaxAmt FROM " & lines & " t INNER JOIN items i ON t.ItemID = i.hID WHERE t.journalGUID = '" & CStr(journalGUID).Trim & "' ORDER BY t.hID").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim & " " & CDec(r(1)).ToString("0") & "% " & CDec(r(2)).ToString("0.00")).ToArray()
    End Function

    ''' <summary>The taxable amount of each item line of a voucher, to the paisa.</summary>
    Private Shared Function Taxable(journalGUID As Object) As String()
        Return oSQL.openQuery("SELECT TaxableAmt FROM ItemTran WHERE journalGUID = '" & CStr(journalGUID).Trim & "' ORDER BY hID").Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0)).ToString("0.00")).ToArray()
    End Function

    ''' <summary>A bill's GST total, round-off and total as its window stores them (journalDetails).</summary>
    Private Shared Function Totals(journalGUID As Object) As String
        Dim r = oSQL.openQuery("SELECT tax_amt, RoundOffAmt, GrossAmt FROM journalDetails WHERE journalGUID = '" & CStr(journalGUID).Trim & "'").Rows(0)
        Return String.Join("|", r.ItemArray.Select(Function(v) CDec(v).ToString("0.00")))
    End Function

    ''' <summary>A ledger under a group, as the chart of accounts adds it (usp_InsertAcclist).</summary>
    Private Shared Sub Ledger(nm As String, group As Integer)
        Dim ps = oSQL.Paramertic.MkParam3Collection(100)
        For Each p In {oSQL.Paramertic.MkParam("@nm", SqlDbType.NVarChar, nm), oSQL.Paramertic.MkParam("@underGroupID", SqlDbType.Int, group), oSQL.Paramertic.MkParam("@is_ledger", SqlDbType.Int, 1), oSQL.Paramertic.MkParam("@PrimaryLavelID", SqlDbType.Int, group)}
            ps.Add(p)
        Next
        oSQL.Paramertic.RunStored("usp_InsertAcclist", eConnString.BussinessOrData, ps, -100)
        Assert.AreEqual(True, ps(0).Value, CStr(ps(2).Value))
    End Sub

    ''' <summary>A two-account voucher as a user makes it: Add, Dr account, Cr account, amount, Save.</summary>
    Private Shared Function Voucher(dr As String, cr As String, amount As Decimal) As Action(Of Form)
        Return Sub(f)
                   Click(f, "btnAdd")
                   Pick(f, "cboDrAc", dr)
                   Pick(f, "cboCrAc", cr)
                   Dim a = Ctl(Of Control)(f, "txtDrAmt")
                   a.Focus() : a.Text = amount.ToString
                   Click(f, "btnEdit") ' Save in add mode
               End Sub
    End Function

    ' Cash Book > Payment, Receipt, Contra, Journal Proper and Journal by Bundle A/C (two accounts of no bundle): one
    ' voucher each; the Dr account's balance rises by the amount and the Cr account's falls, and the voucher is stored
    ' under its screen.
    <TestCase("PaymentToolStripMenuItem_Click", "CashbookPaymentNew", "Payment", "Indirect Expenses", 34, "Cash", 27)>
    <TestCase("ReceiptToolStripMenuItem_Click", "CashbookReceiveNew", "Receive", "Cash", 27, "Customer", 35)>
    <TestCase("ContraToolStripMenuItem_Click", "CashbookContra", "Contra", "Bank Accounts", 28, "Cash", 27)>
    <TestCase("JournalProperToolStripMenuItem_Click", "JournalEntry", "Journal", "Indirect Expenses", 34, "Capital Account", 7)>
    <TestCase("JournalByBundleACToolStripMenuItem_Click", "BundleAccEntry", "Journal", "Indirect Expenses", 34, "Cash", 27)>
    Public Sub CashBookAndJournalVoucherIsSavedAndPostedToBothLedgers(handler As String, form As String, screen As String, dr As String, drID As Integer, cr As String, crID As Integer)
        Dim dr0 = Balance(drID), cr0 = Balance(crID)
        Menu(handler, New Dictionary(Of String, Action(Of Form)) From {{form, Voucher(dr, cr, 1234.5D)},
             {"frmPayableAccountsList", Sub(l) Choose(l, "AccountsList", dr)}}) ' Payment asks for the payee as the date is left
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Assert.AreEqual(dr0 + 1234.5D, Balance(drID))
        Assert.AreEqual(cr0 - 1234.5D, Balance(crID))
        Assert.AreEqual(1, oSQL.Run.GetValue("SELECT COUNT(*) FROM journal WHERE entryScreen = '" & screen & "' AND dr_side = 1 AND DrAccID = " & drID & " AND CrAccID = " & crID & " AND dr_amt = 1234.5"))
    End Sub

    ' Journal Proper: a voucher saved, Edit, the voucher deleted meanwhile (another window), Save: the procedure's
    ' "Voucher not found" shows and the status bar does not call the edit saved.
    <Test>
    Public Sub JournalEditThatTheProcedureRefusesStaysInEdit()
        Dim status = ""
        Menu("JournalProperToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {{"JournalEntry",
             Sub(f)
                 Voucher("Indirect Expenses", "Capital Account", 10D)(f)
                 Click(f, "btnEdit") ' Edit
                 Dim obs = CType(f.GetType.GetField("obs", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), BindingSource)
                 oSQL.Run.UpdateCommand("DELETE FROM journal WHERE journalGUID = '" & CStr(obs.Current("journalGUID")).Trim & "'")
                 Click(f, "btnEdit") ' Save
                 status = CObj(f.GetType.GetProperty("oAEM1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)).StatusBarText
             End Sub}})
        Assert.AreEqual("Voucher not found", Said.FirstOrDefault, String.Join(vbLf, Said))
        Assert.AreNotEqual("Edited data saved successfully", status)
    End Sub

    ' Cash Book > Payment, then Bill Wise: a payment larger than all the supplier's dues, with every bill ticked, is saved
    ' against them (Save is enabled once all are ticked) and settles each bill in full.
    <Test>
    Public Sub PaymentAboveAllDuesIsAdjustedAgainstEveryBill()
        Const Dues = "SELECT SUM(due) FROM BillPaymentList WHERE due > 0 AND CrAccID = 36"
        Dim due = oSQL.Run.GetValue(Dues), saveable As Boolean = False
        Assert.IsFalse(IsDBNull(due), "the supplier's bills")
        Menu("PaymentToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"CashbookPaymentNew", Sub(f)
                                        Voucher("Supplier", "Cash", CDec(due) + 100D)(f)
                                        Click(f, "btnBillWise")
                                    End Sub},
             {"frmPayableAccountsList", Sub(l) Choose(l, "AccountsList", "Supplier")},
             {"frmBillPaymentList", Sub(f)
                                        Dim v = f.GetType.GetProperty("GridView1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
                                        For r = 0 To v.RowCount - 1 : v.SelectRow(r) : Next ' every bill ticked
                                        saveable = Ctl(Of Button)(f, "btnExit").Enabled
                                        Click(f, "btnExit")
                                    End Sub}})
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Assert.IsTrue(saveable)
        Assert.IsTrue(IsDBNull(oSQL.Run.GetValue(Dues)))
    End Sub

    ' Items/Products, then Purchase Register and Sales Register: an item is made, bought with its line entered through
    ' Open Details, then sold to a customer the same way; the bills, the item lines and the ledgers are read back.
    <Test>
    Public Sub ItemIsBoughtAndSoldWithItsLinesAndLedgers()
        Menu("SimpleToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"Units_Simple", Sub(f)
                                  Click(f, "btnAdd")
                                  Type(f, "txtNM", "Pieces")
                                  Type(f, "txtSymbol", "PCS")
                                  Click(f, "btnEdit")
                              End Sub}})
        Menu("ItemsProductsToolStripMenuItem_Click_1", New Dictionary(Of String, Action(Of Form)) From {
             {"frmItems1", Sub(f)
                               Click(f, "btnAdd") ' manufacturer Self, bin General and the options' tax come preset
                               Type(f, "txtNM", "Test Soap")
                               Pick(f, "cboUnit", "PCS")
                               Ctl(Of ComboBox)(f, "cboTaxType").SelectedIndex = Ctl(Of ComboBox)(f, "cboTaxType").FindStringExact("0% GST")
                               Click(f, "btnEdit")
                           End Sub}})
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Dim item = oSQL.Run.GetValue("SELECT hID FROM ItemsList WHERE nm = 'Test Soap'")
        Assert.IsNotNull(item)

        Dim sup0 = Balance(36)
        Menu("PurchaseRegisterToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"VendorList", Sub(l) Row(l, "nm", "Supplier")},
             {"frmPurchaseMedicineWholesale", NewPurchase("P-1")},
             {"frmItemListGrid", Sub(l) Row(l, "nm", "Test Soap")},
             {"frmPurTranWholesaleGST", Sub(f)
                                            Click(f, "btnAdd")
                                            Type(f, "txtQty", "10")
                                            Type(f, "txtBillRate", "40")
                                            Type(f, "txtTradeRate", "40")
                                            Type(f, "txtMrpAll", "50")
                                            CType(Ctl(Of Control)(f, "dtExpDt"), Object).Value = New Date(2027, 12, 31)
                                            Click(f, "btnEdit")
                                        End Sub}})
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Assert.AreEqual(10, oSQL.Run.GetValue("SELECT SUM(qty) FROM ItemTran WHERE ItemID = " & item & " AND dr_side = 1"))
        Assert.AreEqual(400, oSQL.Run.GetValue("SELECT dr_amt FROM journal WHERE EntryType = 'Purchase' AND dr_side = 1 AND voucher_id = 'P-1'"))
        Assert.AreEqual(sup0 - 400, Balance(36))

        Dim cus0 = Balance(35)
        Menu("SalesRegisterToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"SalesGST", Sub(f)
                              Click(f, "btnOpenDetails") ' no sale yet: nothing opens
                              Click(f, "btnAdd") ' the customer list opens as the date is left
                              Pick(f, "cboCrAc", "Customer")
                              Click(f, "btnEdit")
                              Click(f, "btnOpenDetails")
                          End Sub},
             {"CustomerListRoute", Sub(l) Row(l, "nm", "Customer")},
             {"frmItemListsStockGrid", Sub(l) Row(l, "nm", "Test Soap")},
             {"frmLOOKList", AddressOf Batch},
             {"GaldatecGST", Sub(f)
                                 Click(f, "btnAdd")
                                 Type(f, "txtQty", "4")
                                 Type(f, "txtBillRate", "60")
                                 Click(f, "btnEdit")
                             End Sub}})
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Assert.AreEqual(4, oSQL.Run.GetValue("SELECT SUM(qty) FROM ItemTran WHERE ItemID = " & item & " AND dr_side = 0"))
        Assert.AreEqual(240, oSQL.Run.GetValue("SELECT dr_amt FROM journal WHERE EntryType = 'Sales' AND dr_side = 0 AND CrAccID = 35"))
        Assert.AreEqual(cus0 + 240, Balance(35))

        ' the item bought and sold is refused on Delete in the item master
        Menu("ItemsProductsToolStripMenuItem_Click_1", New Dictionary(Of String, Action(Of Form)) From {
             {"frmItems1", Sub(f)
                               Ctl(Of HisabSys.AEM.RecNavigator)(f, "RecNavigator1").GotoID(CInt(item))
                               Click(f, "btnDelete")
                           End Sub}})
        Assert.AreEqual({"Transaction present delete not possible"}, Said)
        Assert.AreEqual(1, oSQL.Run.GetValue("SELECT COUNT(*) FROM items WHERE hID = " & item))
    End Sub

    ' Items/Products: two items at the GST rates 12 % and 18 % are made in the item master of the new company, each shown
    ' in it once saved (the item windows list items past the reserved ids only).
    <Test>
    Public Sub ItemsMadeInTheItemMasterShowInIt()
        Dim listed As New List(Of String)
        Menu("ItemsProductsToolStripMenuItem_Click_1", New Dictionary(Of String, Action(Of Form)) From {
             {"frmItems1", Sub(f)
                               Dim obs = CType(f.GetType.GetField("obs", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), BindingSource)
                               For Each it In {"Pain Tablet|12% GST", "Cough Syrup|18% GST"}
                                   Click(f, "btnAdd")
                                   Type(f, "txtNM", it.Split("|"c)(0))
                                   Pick(f, "cboUnit", "PCS")
                                   Pick(f, "cboTaxType", it.Split("|"c)(1))
                                   Click(f, "btnEdit")
                                   listed.Add(If(obs.Count = 0, "", CStr(obs.Current("nm")).Trim)) ' the item the window shows after the save
                               Next
                           End Sub}})
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Assert.AreEqual({"Pain Tablet", "Cough Syrup"}, listed)
    End Sub

    ' Purchase Register (F9) and Sales Register (F8): the two items are bought and sold, each bill with a line at 12 % and
    ' one at 18 %; the lines store their GST, the bills their GST total, the purchase bill's report view holds it and the
    ' sale bill (Laser, SaleBill1) prints it. The purchase at 45.50 keeps its paise: 27 x 45.50 = 1228.50 taxable, GST 147.42,
    ' and the bill rounds once, in its round-off: 2228.50 + 327.42 = 2555.92, round-off 0.08, the supplier credited 2556.
    <Test>
    Public Sub ItemsOfTwoGstRatesAreBoughtAndSoldWithTheirGst()
        Dim picks As New Queue(Of String), lines = {"Pain Tablet|27|100|45.50", "Cough Syrup|20|50|50"} ' 20 and more of each: the sale tests below sell from these batches
        Ledger("GST Supplier", 36) ' a supplier of its own: the template supplier's purchase order lists its one item only
        Menu("PurchaseRegisterToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"VendorList", Sub(l) Row(l, "nm", "GST Supplier")},
             {"frmPurchaseMedicineWholesale", NewPurchase("P-GST")},
             {"frmItemListGrid", Sub(l) Row(l, "nm", picks.Dequeue())},
             {"frmPurTranWholesaleGST", Sub(f)
                                            For Each ln In lines
                                                Dim v = ln.Split("|"c)
                                                picks.Enqueue(v(0))
                                                Click(f, "btnAdd")
                                                Type(f, "txtQty", v(1))
                                                Type(f, "txtBillRate", v(3))
                                                Type(f, "txtTradeRate", v(2))
                                                Type(f, "txtMrpAll", CStr(2 * CInt(v(2))))
                                                CType(Ctl(Of Control)(f, "dtExpDt"), Object).Value = New Date(2027, 12, 31)
                                                Click(f, "btnEdit")
                                            Next
                                        End Sub}})
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Dim bill = oSQL.Run.GetValue("SELECT journalGUID FROM journal WHERE EntryType = 'Purchase' AND dr_side = 1 AND voucher_id = 'P-GST'")
        Assert.AreEqual({"Pain Tablet 12% 147.42", "Cough Syrup 18% 180.00"}, Gst(bill))
        Assert.AreEqual({"1228.50", "1000.00"}, Taxable(bill))
        Assert.AreEqual("327.42|0.08|2556.00", Totals(bill))
        ' the rows its Print hands the report ({ItemLedgerForPurchaseBillPrint.journalID} = the bill's hID)
        Assert.AreEqual(327.42D, oSQL.Run.GetValue("SELECT SUM(p.TaxAmt) FROM ItemLedgerForPurchaseBillPrint p INNER JOIN journal j ON p.journalID = j.hID WHERE j.journalGUID = '" & CStr(bill).Trim & "'"))

        lines = {"Pain Tablet|2|125", "Cough Syrup|5|60"}
        Dim onBill As List(Of String) = Nothing, restore = ChooseOptions("_PrinterType", "Laser", "_SaleBill", "SaleBill1") ' the printer type and sale bill
        Try
            Menu("SalesRegisterToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
                 {"SalesGST", Sub(f)
                                  Click(f, "btnAdd")
                                  Pick(f, "cboCrAc", "Customer")
                                  Click(f, "btnEdit")
                                  Click(f, "btnOpenDetails")
                                  Click(f, "btnPrint")
                              End Sub},
                 {"CustomerListRoute", Sub(l) Row(l, "nm", "Customer")},
                 {"frmItemListsStockGrid", Sub(l) Row(l, "nm", picks.Dequeue())},
                 {"frmLOOKList", AddressOf Batch},
                 {"GaldatecGST", Sub(f)
                                     For Each ln In lines
                                         Dim v = ln.Split("|"c)
                                         picks.Enqueue(v(0))
                                         Click(f, "btnAdd")
                                         Type(f, "txtQty", v(1))
                                         Type(f, "txtBillRate", v(2))
                                         Click(f, "btnEdit")
                                     Next
                                 End Sub},
                 {"frmPRINT_PREVIEW", Sub(p) onBill = Printed(p)}})
        Finally
            restore()
        End Try
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        bill = oSQL.Run.GetValue("SELECT MAX(journalGUID) FROM journal WHERE EntryType = 'Sales' AND dr_side = 0 AND dr_amt = 550")
        Assert.AreEqual({"Pain Tablet 12% 30.00", "Cough Syrup 18% 54.00"}, Gst(bill))
        Assert.AreEqual(84, oSQL.Run.GetValue("SELECT tax_amt FROM journalDetails WHERE journalGUID = '" & CStr(bill).Trim & "'"))
        CollectionAssert.IsSubsetOf({"Tot CGST", "42.00", "Tot SGST", "84.00"}, onBill) ' the customer is in the company's state
    End Sub

    ' Sales Register [F8] with Print, in each sale line window that the options' business type (or barcode billing) opens:
    ' one of each item above, at 45.50 (12 %) and 50 (18 %), is billed with the taxable amount and GST of each line to the
    ' paisa, shown and stored: 95.50 + 14.46 = 109.96, rounded off once as the options' sal_round does, round-off 0.04;
    ' the bill prints NETT 110.00 and the customer's ledger rises by 110.
    <TestCase(1, False, "GaldatecGST")>
    <TestCase(3, False, "GaldatecGeneralWholeSaleGST")>
    <TestCase(7, False, "GaldatecPositiveDiscount")>
    <TestCase(8, False, "GaldatecUnsignedDiscount")>
    <TestCase(9, False, "GaldatecGeneralTradingGST")>
    <TestCase(1, True, "GaldatecBarcode")>
    Public Sub ItemsOfTwoGstRatesSoldAreChargedWithTheirGst(business As Integer, barcode As Boolean, window As String)
        Dim picks As New Queue(Of String)({"Pain Tablet", "Cough Syrup"}), onBill As List(Of String) = Nothing, cus0 = Balance(35), shown As New List(Of String)
        Dim restore = ChooseOptions("_PrinterType", "Laser", "_SaleBill", "SaleBill1", "_BusinessType", CDec(business), "_UseBarcodeBilling", barcode)
        Try
            Menu("SalesRegisterToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
                 {"SalesGST", Sub(f)
                                  Click(f, "btnAdd")
                                  Pick(f, "cboCrAc", "Customer")
                                  Click(f, "btnEdit")
                                  Click(f, "btnOpenDetails")
                                  Click(f, "btnPrint")
                              End Sub},
                 {"CustomerListRoute", Sub(l) Row(l, "nm", "Customer")},
                 {"frmItemListsStockGrid", Sub(l) Row(l, "nm", picks.Dequeue())},
                 {"frmLOOKList", AddressOf Batch},
                 {window, Sub(f)
                              For Each billRate In {"45.50", "50"}
                                  Click(f, "btnAdd")
                                  Type(f, "txtQty", "1")
                                  Type(f, "txtBillRate", billRate)
                                  Click(f, "btnEdit")
                                  shown.Add(Ctl(Of Control)(f, "TxtTaxableAmt").Text & " " & Ctl(Of Control)(f, "txtTaxAmt").Text)
                              Next
                          End Sub},
                 {"frmPRINT_PREVIEW", Sub(p) onBill = Printed(p)}})
        Finally
            restore()
        End Try
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Assert.AreEqual({"45.50 5.46", "50.00 9.00"}, shown)
        Dim bill = oSQL.Run.GetValue("SELECT journalGUID FROM journal WHERE hID = (SELECT MAX(hID) FROM journal WHERE EntryType = 'Sales' AND dr_side = 0)")
        Assert.AreEqual({"45.50 5.46", "50.00 9.00"}, oSQL.openQuery("SELECT TaxableAmt, TaxAmt FROM ItemTran WHERE journalGUID = '" & CStr(bill).Trim & "' ORDER BY hID").Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0)).ToString("0.00") & " " & CDec(r(1)).ToString("0.00")).ToArray())
        Assert.AreEqual({14.46D, 0.04D}, oSQL.openQuery("SELECT tax_amt, RoundOffAmt FROM journalDetails WHERE journalGUID = '" & CStr(bill).Trim & "'").Rows(0).ItemArray)
        Assert.AreEqual(110, oSQL.Run.GetValue("SELECT MAX(GrossTotal) FROM ItemLedgerForSaleBillPrint WHERE journalGUID = '" & CStr(bill).Trim & "'"))
        CollectionAssert.IsSubsetOf({"NETT (Round)", "110.00"}, onBill, String.Join("|", onBill))
        Assert.AreEqual(cus0 + 110, Balance(35))
    End Sub

    ' List-tables > Manufacturing: a kit is made; then Sales Register, the bill shown opened in the sale line window of
    ' business type 4, Fill Items: a part of the kit's name and Search list the kit.
    <Test>
    Public Sub ManufacturedItemIsFoundByNameInFillItems()
        Dim found As String() = Nothing
        Menu("ManufacturingToolStripMenuItem_Click_1", New Dictionary(Of String, Action(Of Form)) From {
             {"frmManufactItems", Sub(f)
                                      Click(f, "btnAdd")
                                      Type(f, "txtNM", "Gift Kit")
                                      Pick(f, "cboUnit", "PCS")
                                      Ctl(Of ComboBox)(f, "cboTaxType").SelectedIndex = 0
                                      Click(f, "btnEdit")
                                  End Sub}})
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Dim restore = ChooseOptions("_BusinessType", 4D)
        Try
            Menu("SalesRegisterToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
                 {"SalesGST", Sub(f) Click(f, "btnOpenDetails")},
                 {"CustomerListRoute", Sub(l) Row(l, "nm", "Customer")}, ' as the bill's window closes
                 {"GaldatecGeneralWholeSaleGST", Sub(f) Click(f, "btnFillItems")},
                 {"frmManufactItemList", Sub(l)
                                             Type(l, "TxtBox1", "Kit")
                                             Click(l, "btnSearch")
                                             Dim items = Ctl(Of ListBox)(l, "ItemList1")
                                             found = items.Items.Cast(Of Object).Select(Function(i) items.GetItemText(i).Trim).ToArray()
                                         End Sub}})
        Finally
            restore()
        End Try
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Assert.AreEqual({"Gift Kit"}, found)
    End Sub

    ' Sales Register [F8] with the options' Tax after Discount off: a line of 1 at 45.50 (12 %) with an extra discount of 5
    ' is taxed on the full 45.50: taxable 45.50, GST 5.46, as stored with the line.
    <TestCase(1, "GaldatecGST")>
    <TestCase(3, "GaldatecGeneralWholeSaleGST")>
    Public Sub ItemsOfTwoGstRatesSoldWithTaxBeforeDiscountAreTaxedOnTheFullAmount(business As Integer, window As String)
        Dim restore = ChooseOptions("_BusinessType", CDec(business), "_UseBarcodeBilling", False, "_TaxAfterDiscSales", False)
        Try
            Menu("SalesRegisterToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
                 {"SalesGST", Sub(f)
                                  Click(f, "btnAdd")
                                  Pick(f, "cboCrAc", "Customer")
                                  Click(f, "btnEdit")
                                  Click(f, "btnOpenDetails")
                              End Sub},
                 {"CustomerListRoute", Sub(l) Row(l, "nm", "Customer")},
                 {"frmItemListsStockGrid", Sub(l) Row(l, "nm", "Pain Tablet")},
                 {"frmLOOKList", AddressOf Batch},
                 {window, Sub(f)
                              Click(f, "btnAdd")
                              Type(f, "txtQty", "1")
                              Type(f, "txtBillRate", "45.50")
                              Type(f, "TxtExtraDiscount", "5")
                              Click(f, "btnEdit")
                          End Sub}})
        Finally
            restore()
        End Try
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Dim bill = oSQL.Run.GetValue("SELECT journalGUID FROM journal WHERE hID = (SELECT MAX(hID) FROM journal WHERE EntryType = 'Sales' AND dr_side = 0)")
        Assert.AreEqual({"45.50 5.46"}, oSQL.openQuery("SELECT TaxableAmt, TaxAmt FROM ItemTran WHERE journalGUID = '" & CStr(bill).Trim & "' ORDER BY hID").Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0)).ToString("0.00") & " " & CDec(r(1)).ToString("0.00")).ToArray())
    End Sub

    ' Sales Register [F8] with the options' printer type DMP80: the saved bill the window opens on (the last sale) is
    ' printed twice as a text bill; each preview's text view holds the bill's items and its NET.
    <TestCase("SaleBill1")>
    <TestCase("SaleBill16")>
    Public Sub SavedSaleBillPrintsAsTextForADotMatrixPrinter(layout As String)
        Dim texts As New List(Of String), restore = ChooseOptions("_PrinterType", "DMP80", "_SaleBill", layout)
        Try
            Menu("SalesRegisterToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
                 {"SalesGST", Sub(f)
                                  Click(f, "btnPrint")
                                  Click(f, "btnPrint")
                              End Sub},
                 {"CustomerListRoute", Sub(l) Row(l, "nm", "Customer")}, ' the window's boxes are checked as it closes
                 {"frmPRINT_PREVIEW", Sub(p)
                                          Do While p.Visible AndAlso Said.Count = 0 AndAlso Ctl(Of Control)(p, "Label1").Text = "" : Application.DoEvents() : Loop ' till the pages are drawn ("1 of 1"), the text written as they are, or a box is said
                                          Ctl(Of CheckBox)(p, "chkDvg").Checked = True ' the preview's text view
                                          texts.Add(String.Join(vbLf, Ctl(Of DataGridView)(p, "tDosDVG").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value))))
                                      End Sub}})
        Finally
            restore()
        End Try
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Const Bill = "(SELECT journalGUID FROM journal WHERE hID = (SELECT MAX(hID) FROM journal WHERE dr_side = 0 AND entryScreen = 'Sales' AND EntryType = 'Sales'))"
        Dim items = oSQL.openQuery("SELECT i.nm FROM ItemTran t INNER JOIN items i ON t.ItemID = i.hID WHERE t.journalGUID = " & Bill).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim).ToArray()
        Dim net = CDec(oSQL.Run.GetValue("SELECT GrossAmt FROM journalDetails WHERE journalGUID = " & Bill)).ToString("0.00")
        Assert.AreEqual(2, texts.Count)
        For Each t In texts
            Assert.IsTrue(items.Any AndAlso items.All(Function(i) t.Contains(i)) AndAlso Text.RegularExpressions.Regex.IsMatch(t, "NET +" & net), String.Join("|", items) & " NET " & net & vbLf & t)
        Next
    End Sub

    ' Items/Products, Purchase Register and Sales Register [F8] with the options' printer type DMP80 and sale bill
    ' SaleBill1: an item of MRP 12345.00 is bought and sold, and its bill printed; in the preview's text view the item's
    ' line keeps the MRP's leading digits, though 12345.00 is as long as its 8-wide column (not 2345.00).
    <Test>
    Public Sub SaleBillForADotMatrixPrinterKeepsTheLeadingDigitOfAFullWidthMrp()
        Menu("ItemsProductsToolStripMenuItem_Click_1", New Dictionary(Of String, Action(Of Form)) From {
             {"frmItems1", Sub(f)
                               Click(f, "btnAdd")
                               Type(f, "txtNM", "Wall Clock")
                               Pick(f, "cboUnit", "PCS")
                               Pick(f, "cboTaxType", "0% GST")
                               Click(f, "btnEdit")
                           End Sub}})
        Menu("PurchaseRegisterToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"VendorList", Sub(l) Row(l, "nm", "GST Supplier")},
             {"frmPurchaseMedicineWholesale", NewPurchase("P-CLK")},
             {"frmItemListGrid", Sub(l) Row(l, "nm", "Wall Clock")},
             {"frmLOOKList", AddressOf Batch},
             {"frmPurTranWholesaleGST", Sub(f)
                                            Click(f, "btnAdd")
                                            Type(f, "txtQty", "2")
                                            Type(f, "txtBillRate", "11000")
                                            Type(f, "txtTradeRate", "11000")
                                            Type(f, "txtMrpAll", "12345")
                                            CType(Ctl(Of Control)(f, "dtExpDt"), Object).Value = New Date(2027, 12, 31)
                                            Click(f, "btnEdit")
                                        End Sub}})
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Dim shown = "", restore = ChooseOptions("_PrinterType", "DMP80", "_SaleBill", "SaleBill1")
        Try
            Menu("SalesRegisterToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
                 {"SalesGST", Sub(f)
                                  Click(f, "btnAdd")
                                  Pick(f, "cboCrAc", "Customer")
                                  Click(f, "btnEdit")
                                  Click(f, "btnOpenDetails")
                                  Click(f, "btnPrint")
                              End Sub},
                 {"CustomerListRoute", Sub(l) Row(l, "nm", "Customer")},
                 {"frmItemListsStockGrid", Sub(l) Row(l, "nm", "Wall Clock")},
                 {"frmLOOKList", AddressOf Batch},
                 {"GaldatecGST", Sub(f)
                                     Click(f, "btnAdd")
                                     Type(f, "txtQty", "1")
                                     Type(f, "txtBillRate", "11500")
                                     Click(f, "btnEdit")
                                 End Sub},
                 {"frmPRINT_PREVIEW", Sub(p)
                                          Do While p.Visible AndAlso Said.Count = 0 AndAlso Ctl(Of Control)(p, "Label1").Text = "" : Application.DoEvents() : Loop
                                          Ctl(Of CheckBox)(p, "chkDvg").Checked = True
                                          shown = String.Join(vbLf, Ctl(Of DataGridView)(p, "tDosDVG").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
                                      End Sub}})
        Finally
            restore()
        End Try
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Dim line = shown.Split(ChrW(10)).FirstOrDefault(Function(l) l.Contains("Wall Clock"))
        Assert.IsNotNull(line, shown)
        StringAssert.Contains("12345", line)
    End Sub

    ' Sales Register [F8] with the options' printer type Laser and sale bill SaleBill4: a double click on the approval
    ' label prints the approval slip of the bill the window opens on; its NETT (Round) row keeps to the slip's 780 width.
    <Test>
    Public Sub SavedSaleApprovalSlipNetRowKeepsToTheSlipWidth()
        Dim widths As Integer() = Nothing, restore = ChooseOptions("_PrinterType", "Laser", "_SaleBill", "SaleBill4", "_ApprovalSlip", "ApprovalSlip1")
        Try
            Menu("SalesRegisterToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
                 {"SalesGST", Sub(f) GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Ctl(Of Control)(f, "lblApproval"), {EventArgs.Empty})},
                 {"CustomerListRoute", Sub(l) Row(l, "nm", "Customer")}, ' the window's boxes are checked as it closes
                 {"frmPRINT_PREVIEW", Sub(p)
                                          Dim pr = p.GetType.GetField("pdPRINTER", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(p)
                                          Dim rows = CType(pr.GetType.GetField("pdSummary", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(pr), List(Of Reports.tDocuTbl))
                                          widths = rows.Single(Function(r) r.Cols.Any(Function(c) c.Text = "NETT (Round)")).Cols.Select(Function(c) c.Width).ToArray()
                                      End Sub}})
        Finally
            restore()
        End Try
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Assert.AreEqual(780, widths.Sum(), String.Join("+", widths))
    End Sub

    ' Purchase Register and Sales Register: an item bought in two batches, 20 of A and 30 of B (expiring later), is sold
    ' 10, 10 and 5, each line from the first batch of the sale window's batch list: the list shows each batch's stock left
    ' (A 20, then A 10) and no longer lists A once sold out, so the next line takes B; 26 more of B are refused.
    <Test>
    Public Sub ItemsSoldLeaveTheStockOfTheirBatchInTheBatchList()
        Menu("ItemsProductsToolStripMenuItem_Click_1", New Dictionary(Of String, Action(Of Form)) From {
             {"frmItems1", Sub(f)
                               Click(f, "btnAdd")
                               Type(f, "txtNM", "Batch Balm")
                               Pick(f, "cboUnit", "PCS")
                               Pick(f, "cboTaxType", "0% GST")
                               Click(f, "btnEdit")
                           End Sub}})
        Menu("PurchaseRegisterToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"VendorList", Sub(l) Row(l, "nm", "GST Supplier")},
             {"frmPurchaseMedicineWholesale", NewPurchase("P-BAT")},
             {"frmItemListGrid", Sub(l) Row(l, "nm", "Batch Balm")},
             {"frmLOOKList", AddressOf Batch}, ' the item's purchase so far, for its rates
             {"frmPurTranWholesaleGST", Sub(f)
                                            For Each b In {"A|20|6", "B|30|12"}
                                                Click(f, "btnAdd")
                                                Type(f, "txtBatch", b.Split("|"c)(0))
                                                Type(f, "txtQty", b.Split("|"c)(1))
                                                Type(f, "txtBillRate", "10")
                                                Type(f, "txtTradeRate", "10")
                                                Type(f, "txtMrpAll", "20")
                                                CType(Ctl(Of Control)(f, "dtExpDt"), Object).Value = New Date(2027, CInt(b.Split("|"c)(2)), 28)
                                                Click(f, "btnEdit")
                                            Next
                                        End Sub}})
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Dim lists As New List(Of String)
        Menu("SalesRegisterToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"SalesGST", Sub(f)
                              Click(f, "btnAdd")
                              Pick(f, "cboCrAc", "Customer")
                              Click(f, "btnEdit")
                              Click(f, "btnOpenDetails")
                          End Sub},
             {"CustomerListRoute", Sub(l) Row(l, "nm", "Customer")},
             {"frmItemListsStockGrid", Sub(l) Row(l, "nm", "Batch Balm")},
             {"frmLOOKList", Sub(l)
                                 lists.Add(String.Join("|", Ctl(Of ListView)(l, "LstView1").Items.Cast(Of ListViewItem).Select(Function(r) r.Text.Trim & " " & r.SubItems(1).Text)))
                                 Batch(l)
                             End Sub},
             {"GaldatecGST", Sub(f)
                                 For Each q In {"10", "10", "5", "26"}
                                     Click(f, "btnAdd")
                                     Type(f, "txtQty", q)
                                     Click(f, "btnEdit")
                                 Next
                             End Sub}})
        Assert.AreEqual({"A 20|B 30", "A 10|B 30", "B 30", "B 25"}, lists)
        Assert.AreEqual({"Adequete stock not available"}, Said)
        Assert.AreEqual({"A 10", "A 10", "B 5"}, oSQL.openQuery("SELECT t.batch, t.qty FROM ItemTran t INNER JOIN items i ON t.ItemID = i.hID WHERE i.nm = 'Batch Balm' AND t.dr_side = 0 ORDER BY t.hID").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim & " " & CDec(r(1)).ToString("0")).ToArray())
    End Sub

    ' Items/Products and Sales Register [F8] in the sale line window of business type 7: Cough Syrup given an additional
    ' cess of 2 a unit (Per Main Unit) is sold 1 at 50 (18 %); its line stores the cess and holds it in its net:
    ' 50 + 9 + 2 = 61.
    <Test>
    Public Sub ItemsSoldWithAdditionalCessHoldItInTheirNet()
        Dim restore = ChooseOptions("_SupportCST", True, "_BusinessType", 7D)
        Try
            Menu("ItemsProductsToolStripMenuItem_Click_1", New Dictionary(Of String, Action(Of Form)) From {
                 {"frmItems1", Sub(f)
                                   Ctl(Of HisabSys.AEM.RecNavigator)(f, "RecNavigator1").GotoID(CInt(oSQL.Run.GetValue("SELECT hID FROM items WHERE nm = 'Cough Syrup'")))
                                   Row(f, "nm", "Cough Syrup")
                                   Click(f, "btnEdit")
                                   Type(f, "txtAddlCess", "2")
                                   Pick(f, "cboAddlCessOn", "Per Main Unit")
                                   Click(f, "btnEdit")
                               End Sub}})
            Menu("SalesRegisterToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
                 {"SalesGST", Sub(f)
                                  Click(f, "btnAdd")
                                  Pick(f, "cboCrAc", "Customer")
                                  Click(f, "btnEdit")
                                  Click(f, "btnOpenDetails")
                              End Sub},
                 {"CustomerListRoute", Sub(l) Row(l, "nm", "Customer")},
                 {"frmItemListsStockGrid", Sub(l) Row(l, "nm", "Cough Syrup")},
                 {"frmLOOKList", AddressOf Batch},
                 {"GaldatecPositiveDiscount", Sub(f)
                                                  Click(f, "btnAdd")
                                                  Type(f, "txtQty", "1")
                                                  Type(f, "txtBillRate", "50")
                                                  Click(f, "btnEdit")
                                              End Sub}})
        Finally
            restore()
        End Try
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Dim line = oSQL.openQuery("SELECT AddlCessAmt, NetAmt FROM ItemTran WHERE hID = (SELECT MAX(hID) FROM ItemTran WHERE dr_side = 0)").Rows(0)
        Assert.AreEqual("2.00 61.00", CDec(line(0)).ToString("0.00") & " " & CDec(line(1)).ToString("0.00"))
    End Sub

    ' Items/Products, Purchase Register (business type 1) and Sales Register [F8] in the sale line window of business type
    ' 9: an item made with an additional cess of 2 a unit (Per Main Unit) is bought and sold 3 at 50 (0 %); its line
    ' stores the cess of the 3 units and holds it in its net: 150 + 6 = 156.
    <Test>
    Public Sub ItemsSoldWithAdditionalCessPerUnitPayItForEachUnit()
        Dim restore = ChooseOptions("_SupportCST", True, "_BusinessType", 1D), trading As Action = Nothing
        Try
            Menu("ItemsProductsToolStripMenuItem_Click_1", New Dictionary(Of String, Action(Of Form)) From {
                 {"frmItems1", Sub(f)
                                   Click(f, "btnAdd")
                                   Type(f, "txtNM", "Cess Candy")
                                   Pick(f, "cboUnit", "PCS")
                                   Pick(f, "cboTaxType", "0% GST")
                                   Type(f, "txtAddlCess", "2")
                                   Pick(f, "cboAddlCessOn", "Per Main Unit")
                                   Click(f, "btnEdit")
                               End Sub}})
            Menu("PurchaseRegisterToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
                 {"VendorList", Sub(l) Row(l, "nm", "Supplier")},
                 {"frmPurchaseMedicineWholesale", NewPurchase("P-CES")},
                 {"frmItemListGrid", Sub(l) Row(l, "nm", "Cess Candy")},
                 {"frmPurTranWholesaleGST", Sub(f)
                                                Click(f, "btnAdd")
                                                Type(f, "txtQty", "10")
                                                Type(f, "txtBillRate", "40")
                                                Type(f, "txtTradeRate", "40")
                                                Type(f, "txtMrpAll", "60")
                                                CType(Ctl(Of Control)(f, "dtExpDt"), Object).Value = New Date(2027, 12, 31)
                                                Click(f, "btnEdit")
                                            End Sub}})
            trading = ChooseOptions("_BusinessType", 9D)
            Menu("SalesRegisterToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
                 {"SalesGST", Sub(f)
                                  Click(f, "btnAdd")
                                  Pick(f, "cboCrAc", "Customer")
                                  Click(f, "btnEdit")
                                  Click(f, "btnOpenDetails")
                              End Sub},
                 {"CustomerListRoute", Sub(l) Row(l, "nm", "Customer")},
                 {"frmItemListsStockGrid", Sub(l) Row(l, "nm", "Cess Candy")},
                 {"frmLOOKList", AddressOf Batch},
                 {"GaldatecGeneralTradingGST", Sub(f)
                                                   Click(f, "btnAdd")
                                                   Type(f, "txtQty", "3")
                                                   Type(f, "txtBillRate", "50")
                                                   Click(f, "btnEdit")
                                               End Sub}})
        Finally
            trading?.Invoke() : restore()
        End Try
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Dim line = oSQL.openQuery("SELECT AddlCessAmt, NetAmt FROM ItemTran WHERE hID = (SELECT MAX(hID) FROM ItemTran WHERE dr_side = 0)").Rows(0)
        Assert.AreEqual("6.00 156.00", CDec(line(0)).ToString("0.00") & " " & CDec(line(1)).ToString("0.00"))
    End Sub

    ' List-tables > Others > Create Supplier Wise Manufacturer: the item of manufacturer Self bought from the supplier above
    ' gives the supplier's row with the manufacturer Self (not the doctor of the same list).
    <Test>
    Public Sub SupplierWiseManufacturerTakesTheManufacturer()
        Menu("CreateSupplierWiseManufacturerToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)))
        Assert.AreEqual({"Completed Successfully"}, Said)
        Assert.AreEqual(79, oSQL.Run.GetValue("SELECT MfgID FROM SupplierWiseMfg WHERE VendorName = 'Supplier' AND MfgName = 'Self'"))
    End Sub

    ' The other Entry-level jobs: each menu handler opens its form, which is shown and closed with Esc without an error.
    <TestCase("SalesReturnToolStripMenuItem_Click", "frmSalesReturnMedicineWholeSale")>
    <TestCase("PurchaseReturnToolStripMenuItem_Click", "frmPurchaseReturn")>
    <TestCase("StockJournalToolStripMenuItem_Click", "frmStockJournal")>
    <TestCase("PurchaseOrderToolStripMenuItem_Click", "frmPOMedicineWholesale", "Select Supplier")> ' its supplier box's check as it is left
    <TestCase("SalesOrderToolStripMenuItem_Click", "frmSalesOrder")>
    <TestCase("JournalByBundleACToolStripMenuItem_Click", "BundleAccEntry")>
    <TestCase("ServiceReceiveToolStripMenuItem_Click", "frmServiceReceive")>
    <TestCase("ServiceProvideToolStripMenuItem_Click", "frmServiceProvide")>
    <TestCase("ServiceReturnToolStripMenuItem_Click", "frmSerViceReturn")>
    <TestCase("ServiceReceiveReturnToolStripMenuItem_Click", "frmServiceReturnDrNote")>
    Public Sub EntryFormOpensFromItsMenuAndCloses(handler As String, form As String, Optional says As String = "")
        Dim shown = False
        Menu(handler, New Dictionary(Of String, Action(Of Form)) From {{form, Sub(f) shown = True}})
        Assert.IsTrue(shown)
        Assert.AreEqual(says, String.Join(vbLf, Said))
    End Sub

    ' Service > Service Provide Return (credit note) and Service Receive Return (debit note): the two services made in
    ' List-tables > Items > Services at 12 % and 18 % come back in the note's details at 45.50 and 50, their GST picked as
    ' the option to take it from the item is off in a new company; the lines store 45.50 and 5.46, 50 and 9, and the note
    ' rounds once, in its round-off. The MRP box, left empty as the details close, says so (the goods return's check).
    ' With the options' sale tax on MRP, the lines' MRP typed as their rate gives them the same taxable value and GST.
    <TestCase("ServiceReturnToolStripMenuItem_Click", "frmSerViceReturn", "Customer", "SalesReturn")>
    <TestCase("ServiceReceiveReturnToolStripMenuItem_Click", "frmServiceReturnDrNote", "Supplier", "PurchaseReturn")>
    <TestCase("ServiceReturnToolStripMenuItem_Click", "frmSerViceReturn", "Customer", "SalesReturn", 1)>
    Public Sub ServiceReturnLinesKeepTheirPaise(handler As String, form As String, party As String, entry As String, Optional taxType As Integer = 0)
        If CInt(oSQL.Run.GetValue("SELECT COUNT(*) FROM items WHERE nm = 'Repair Service'")) = 0 Then
            Menu("ServicesToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
                 {"frmService", Sub(f)
                                    For Each sv In {"Repair Service|12% GST", "Transport Service|18% GST"}
                                        Click(f, "btnAdd")
                                        Type(f, "txtNM", sv.Split("|"c)(0))
                                        Pick(f, "cboUnit", "PCS")
                                        Pick(f, "cboTaxType", sv.Split("|"c)(1))
                                        Click(f, "btnEdit")
                                    Next
                                End Sub}})
            Assert.IsEmpty(Said, String.Join(vbLf, Said))
        End If
        Dim picks As New Queue(Of String), before = oSQL.Run.GetValue("SELECT MAX(hID) FROM journal"), restore = ChooseOptions("_SaleTaxType", taxType), sales = -1
        Try
            Menu(handler, New Dictionary(Of String, Action(Of Form)) From {
                 {"CustomerListRoute", Sub(l) Row(l, "nm", party)},
                 {form, Sub(f)
                            Click(f, "btnAdd")
                            Pick(f, "cboCrAc", party)
                            Click(f, "btnEdit")
                            Click(f, "btnOpenDetails")
                        End Sub},
                 {"frmServiceList", Sub(l) Row(l, "nm", picks.Dequeue())},
                 {"frmServiceRetuTran", Sub(f)
                                            For Each ln In {"Repair Service|45.50|12% GST", "Transport Service|50|18% GST"}
                                                Dim v = ln.Split("|"c)
                                                picks.Enqueue(v(0))
                                                Click(f, "btnAdd")
                                                Type(f, "txtQty", "1")
                                                Type(f, "txtBillRate", v(1))
                                                If taxType = 1 Then Type(f, "txtMrpAll", v(1))
                                                Pick(f, "cboTaxPercent", v(2))
                                                Click(f, "btnEdit")
                                            Next
                                            If entry = "SalesReturn" AndAlso taxType = 0 Then
                                                Dim culture = Threading.Thread.CurrentThread.CurrentCulture
                                                Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE") ' a decimal comma
                                                Click(f, "btnAdj")
                                                Threading.Thread.CurrentThread.CurrentCulture = culture
                                            End If
                                        End Sub},
                 {"frmListBrow", Sub(l) sales = Ctl(Of DataGridView)(l, "DataGridView1").RowCount}})
        Finally
            restore()
        End Try
        If taxType = 0 Then Assert.AreEqual({"MRP blank"}, Said) ' (an MRP typed is looked up in the sales as it is left)
        Dim guid = oSQL.Run.GetValue("SELECT journalGUID FROM journal WHERE EntryType = '" & entry & "' AND hID > " & CStr(before))
        Assert.AreEqual({"Repair Service 12% 5.46", "Transport Service 18% 9.00"}, Gst(guid))
        Assert.AreEqual({"45.50", "50.00"}, Taxable(guid))
        If taxType = 0 Then Assert.AreEqual("14.46|0.04|110.00", Totals(guid))
        If entry = "SalesReturn" AndAlso taxType = 0 Then Assert.AreEqual(oSQL.Run.GetValue("SELECT COUNT(*) FROM journal WHERE EntryType = 'Sales' AND entryScreen = 'Sales' AND dr_side = 0 AND CrAccID = 35 AND dr_amt > 109.96"), sales)
    End Sub

    ' List-tables > Opening Stock: one of each GST item at 45.50 (12 %) and 50 (18 %), each picked in the item search as the
    ' line is added: the lines store 45.50 and 5.46, 50 and 9, and the opening stock voucher their value, 95.50; a cess of
    ' 2 % typed before the quantity is taken on the taxable value that quantity gives, 0.91. (Named to
    ' run after the jobs above that take the first batch in stock: the opening stock's batch is listed first.)
    <Test>
    Public Sub TwoItemsOfOpeningStockKeepTheirPaise()
        Dim picks As New Queue(Of String)
        Menu("OpeningStockToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmSEARCH_List", Sub(l)
                                    Dim lb = Ctl(Of ListBox)(l, "ListBox1")
                                    lb.SelectedIndex = lb.FindStringExact(picks.Dequeue())
                                    GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lb, {EventArgs.Empty})
                                End Sub},
             {"frmLOOKList", AddressOf Batch}, ' the item's purchase this year, for its batch and rates
             {"frmOpenStockMedicine", Sub(f)
                                          For Each ln In {"Pain Tablet|45.50|2", "Cough Syrup|50|0"}
                                              picks.Enqueue(ln.Split("|"c)(0))
                                              Click(f, "btnAdd")
                                              Type(f, "txtCessPercent", ln.Split("|"c)(2))
                                              Type(f, "txtBillRate", ln.Split("|"c)(1))
                                              Type(f, "txtQty", "1")
                                              Click(f, "btnEdit")
                                          Next
                                      End Sub}})
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Dim guid = oSQL.Run.GetValue("SELECT journalGUID FROM journal WHERE entryScreen = 'OpenStock' AND dr_side = 1")
        Assert.AreEqual({"Pain Tablet 12% 5.46", "Cough Syrup 18% 9.00"}, Gst(guid))
        Assert.AreEqual({"45.50", "50.00"}, Taxable(guid))
        Assert.AreEqual({0.91D, 0D}, oSQL.openQuery("SELECT CessAmt FROM ItemTran WHERE journalGUID = '" & CStr(guid).Trim & "' ORDER BY hID").Rows.Cast(Of DataRow).Select(Function(r) r(0)).ToArray())
        Assert.AreEqual(95.5D, oSQL.Run.GetValue("SELECT dr_amt FROM journal WHERE journalGUID = '" & CStr(guid).Trim & "' AND dr_side = 1"))
    End Sub

    ' Entry-level > Manufacturing Journal, with the options' business type Manufacturing: a voucher consumes 1.1 of each GST
    ' item from the batch bought above at its trade rate (Production Input: 110 and 13.20 at 12 %, 55 and 9.90 at 18 %) and
    ' produces one of each (Production Output) at 45.50 and 50: 45.50 and 5.46, 50 and 9, each line to the paisa. (Named to
    ' run after the jobs above that take the first batch in stock.)
    <Test>
    Public Sub TwoItemsMadeInAManufacturingVoucherKeepTheirPaise()
        Dim picks As New Queue(Of String), restore = ChooseOptions("_BusinessType", 11D) ' Manufacturing
        Try
            Menu("ManufacturingJournalToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
                 {"frmManufacturingJournal", Sub(f)
                                                 Click(f, "btnAdd")
                                                 Type(f, "txtNarration", "Two GST items")
                                                 Click(f, "btnEdit") ' Save
                                                 Click(f, "btnConsumption")
                                                 Click(f, "btnCoProduct")
                                             End Sub},
                 {"frmItemListsStockGrid", Sub(l) Row(l, "nm", picks.Dequeue())},
                 {"frmItemListGrid", Sub(l) Row(l, "nm", picks.Dequeue())},
                 {"frmLOOKList", AddressOf Batch},
                 {"frmMfgInput", Sub(f)
                                     For Each it In {"Pain Tablet", "Cough Syrup"}
                                         picks.Enqueue(it)
                                         Click(f, "btnAdd")
                                         Type(f, "txtQty", "1.1")
                                         Click(f, "btnEdit")
                                     Next
                                 End Sub},
                 {"frmMfgOutput", Sub(f)
                                      For Each ln In {"Pain Tablet|45.50", "Cough Syrup|50"}
                                          picks.Enqueue(ln.Split("|"c)(0))
                                          Click(f, "btnAdd")
                                          Type(f, "txtQty", "1")
                                          Type(f, "txtBillRate", ln.Split("|"c)(1))
                                          Click(f, "btnEdit")
                                      Next
                                  End Sub}})
        Finally
            restore()
        End Try
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Dim guid = oSQL.Run.GetValue("SELECT journalGUID FROM journal WHERE entryScreen = 'Manufacturing' AND journal_remarks = 'Two GST items' AND dr_side = 1")
        Assert.AreEqual({"Pain Tablet 12% 13.20", "Cough Syrup 18% 9.90", "Pain Tablet 12% 5.46", "Cough Syrup 18% 9.00"}, Gst(guid))
        Assert.AreEqual({"110.00", "55.00", "45.50", "50.00"}, Taxable(guid))
    End Sub

    ' Purchase Return: one of each GST item bought above goes back to their supplier, the lines entered through Open Details
    ' from the batch in stock at its purchase rate; the lines store their taxable amount and GST to the paisa (45.50 and
    ' 5.46 at 12 %, 50 and 9 at 18 %), the return rounds once, in its round-off, and the supplier's balance rises by it.
    <Test>
    Public Sub PurchaseReturnOfPartOfTheItemsIsSavedWithItsLines()
        Dim sup = CInt(oSQL.Run.GetValue("SELECT hID FROM acclist WHERE nm = 'GST Supplier'")), sup0 = Balance(sup), picks As New Queue(Of String)
        Menu("PurchaseReturnToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmPurchaseReturn", Sub(f)
                                       Click(f, "btnAdd")
                                       Pick(f, "cboCrAc", "GST Supplier")
                                       Type(f, "txtVouNum", "PR-1")
                                       Click(f, "btnEdit")
                                       Click(f, "btnOpenDetails")
                                   End Sub},
             {"frmItemListGrid", Sub(l) Row(l, "nm", picks.Dequeue())},
             {"frmLOOKList", AddressOf Batch},
             {"frmPurRetuTranWholesaleGST", Sub(f)
                                                For Each it In {"Pain Tablet", "Cough Syrup"}
                                                    picks.Enqueue(it)
                                                    Click(f, "btnAdd")
                                                    Type(f, "txtQty", "1")
                                                    Click(f, "btnEdit")
                                                Next
                                            End Sub}})
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Dim guid = oSQL.Run.GetValue("SELECT journalGUID FROM journal WHERE EntryType = 'PurchaseReturn' AND voucher_id = 'PR-1'")
        Assert.AreEqual({"Pain Tablet 12% 5.46", "Cough Syrup 18% 9.00"}, Gst(guid))
        Assert.AreEqual({"45.50", "50.00"}, Taxable(guid))
        Assert.AreEqual("14.46|0.04|110.00", Totals(guid))
        Assert.AreEqual(95.5D, oSQL.Run.GetValue("SELECT dr_amt FROM journal WHERE journalGUID = '" & CStr(guid).Trim & "'"))
        Assert.AreEqual(sup0 + 110, Balance(sup))
    End Sub

    ' Purchase Return with the option to tax after discount off: a line of the GST item at 45.50 with an extra discount of 5
    ' is taxed on its full 45.50, 5.46 at 12 %, the discount left out.
    <Test>
    Public Sub PurchaseReturnWithTaxBeforeDiscountTaxesTheFullValue()
        Dim restore = ChooseOptions("_TaxAfterDiscSales", False)
        Try
            Menu("PurchaseReturnToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
                 {"frmPurchaseReturn", Sub(f)
                                           Click(f, "btnAdd")
                                           Pick(f, "cboCrAc", "GST Supplier")
                                           Type(f, "txtVouNum", "PR-2")
                                           Click(f, "btnEdit")
                                           Click(f, "btnOpenDetails")
                                       End Sub},
                 {"frmItemListGrid", Sub(l) Row(l, "nm", "Pain Tablet")},
                 {"frmLOOKList", AddressOf Batch},
                 {"frmPurRetuTranWholesaleGST", Sub(f)
                                                    Click(f, "btnAdd")
                                                    Type(f, "txtQty", "1")
                                                    Type(f, "TxtExtraDiscount", "5")
                                                    Click(f, "btnEdit")
                                                End Sub}})
        Finally
            restore()
        End Try
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Dim guid = oSQL.Run.GetValue("SELECT journalGUID FROM journal WHERE EntryType = 'PurchaseReturn' AND voucher_id = 'PR-2'")
        Assert.AreEqual({"Pain Tablet 12% 5.46"}, Gst(guid))
        Assert.AreEqual({"45.50"}, Taxable(guid))
    End Sub

    ' Purchase Order: an order to the supplier is saved and stored as the supplier's order; its line window lists the item
    ' bought from the supplier above (at its purchase rate), the user orders 5 of it and saves the lines with the order.
    <Test>
    Public Sub PurchaseOrderIsSavedWithItsLine()
        Menu("PurchaseOrderToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmPOMedicineWholesale", Sub(f)
                                            Click(f, "btnAdd")
                                            Pick(f, "cboCrAc", "Supplier")
                                            Click(f, "btnEdit")
                                            Click(f, "btnOpenDetails")
                                        End Sub},
             {"frmPOTranWholesale", Sub(f)
                                        Type(f, "txtDays", "30")
                                        Click(f, "btnFillItems")
                                        Dim g = Ctl(Of DataGridView)(f, "dgvPurchaseOrder")
                                        For Each r As DataGridViewRow In g.Rows ' the Order cell of the item, typed in
                                            If CStr(r.Cells(0).Value).Trim = "Test Soap" Then g.CurrentCell = r.Cells(4) : g.BeginEdit(True) : g.EditingControl.Text = "5" : g.EndEdit()
                                        Next
                                        Click(f, "btnSaveDetails")
                                    End Sub}})
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Dim guid = oSQL.Run.GetValue("SELECT journalGUID FROM PurchaseOrder WHERE entryScreen = 'PurchaseOrder' AND dr_side = 1 AND CrAccID = 36")
        Assert.AreEqual("Test Soap|5|40", oSQL.Run.GetValue("SELECT nm + '|' + CONVERT(varchar(20), CONVERT(int, qty)) + '|' + CONVERT(varchar(20), CONVERT(int, billRate)) FROM PurchaseOrderDetails WHERE journalGUID = '" & CStr(guid).Trim & "'"))
        Assert.AreEqual(200, oSQL.Run.GetValue("SELECT dr_amt FROM PurchaseOrder WHERE journalGUID = '" & CStr(guid).Trim & "'"))
    End Sub

    ' Sales Order: Add, the template's customer account picked from the list that opens as the date is left, Save, and a
    ' line of the item bought above entered through Open Details: the order and its line are stored as Convert Sales
    ' Order reads them (SalesOrder, SalesOrderItemTran).
    <Test>
    Public Sub SalesOrderIsSavedWithItsLine()
        Menu("SalesOrderToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmSalesOrder", Sub(f)
                                   Click(f, "btnAdd")
                                   Ctl(Of Control)(f, "dtJournalDt").Focus()
                                   Click(f, "btnEdit")
                                   Click(f, "btnOpenDetails")
                               End Sub},
             {"CustomerListRoute", Sub(l) Row(l, "nm", "Customer")},
             {"frmItemListGrid", Sub(l) Row(l, "nm", "Test Soap")},
             {"SalesOrderTranGST", Sub(f)
                                       Click(f, "btnAdd")
                                       Type(f, "txtQty", "5")
                                       Type(f, "txtBillRate", "30")
                                       Click(f, "btnEdit")
                                   End Sub}})
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Assert.AreEqual(150, oSQL.Run.GetValue("SELECT NetAmt FROM SalesOrderItemTran WHERE ItemNm = 'Test Soap' AND qty = 5 AND T1 = 'Customer' AND voucher_id = '1'"))
        Assert.AreEqual(150, oSQL.Run.GetValue("SELECT dr_amt FROM SalesOrder WHERE EntryType = 'SalesOrder' AND dr_side = 0 AND T1 = 'Customer'")) ' its total, kept as the details close
    End Sub

    ' Sales Order with the option to tax after discount off: a line of 1 at 100 with a discount of 10 is taxed on the
    ' 100 before the discount (12 % GST, 12.00), and a delivery date typed in the order is stored with it.
    <Test>
    Public Sub SalesOrderTaxedBeforeDiscountKeepsItsDeliveryDate()
        Dim restore = ChooseOptions("_TaxAfterDiscSales", False)
        Try
            Menu("SalesOrderToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
                 {"frmSalesOrder", Sub(f)
                                       Click(f, "btnAdd")
                                       Ctl(Of Control)(f, "dtJournalDt").Focus()
                                       CType(Ctl(Of Control)(f, "DtDeliveryDate"), Object).Value = BusinessData.Options.Company.OpeningDt.AddDays(9)
                                       Click(f, "btnEdit")
                                       Click(f, "btnOpenDetails")
                                   End Sub},
                 {"CustomerListRoute", Sub(l) Row(l, "nm", "Customer")},
                 {"frmItemListGrid", Sub(l) Row(l, "nm", "Pain Tablet")},
                 {"SalesOrderTranGST", Sub(f)
                                           Click(f, "btnAdd")
                                           Type(f, "txtQty", "1")
                                           Type(f, "txtBillRate", "100")
                                           Type(f, "TxtExtraDiscount", "10")
                                           Click(f, "btnEdit")
                                       End Sub}})
        Finally
            restore()
        End Try
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Dim order = oSQL.openQuery("SELECT journalGUID, DeliveryDate FROM SalesOrder WHERE hID = (SELECT MAX(hID) FROM SalesOrder WHERE dr_side = 0)").Rows(0)
        Assert.AreEqual({"Pain Tablet 12% 12.00"}, Gst(order(0), "SalesOrderDetails"))
        Assert.AreEqual(BusinessData.Options.Company.OpeningDt.AddDays(9).ToLongDateString, order(1).ToString.Trim)
    End Sub

    ' Sales Order, then Utility > Convert Sales Order to Sales: an order of the two GST items, at 45.50 (12 %) and 50 (18 %),
    ' is saved with the GST of its lines to the paisa and the total rounded off once (95.50 + 14.46, round-off 0.04), listed
    ' once among the orders to convert, picked and converted to a sale bill with both lines and their GST, and leaves the list.
    <Test>
    Public Sub SalesOrderOfTwoGstItemsIsConvertedToABill()
        Dim picks As New Queue(Of String)
        Menu("SalesOrderToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmSalesOrder", Sub(f)
                                   Click(f, "btnAdd")
                                   Ctl(Of Control)(f, "dtJournalDt").Focus()
                                   Click(f, "btnEdit")
                                   Click(f, "btnOpenDetails")
                               End Sub},
             {"CustomerListRoute", Sub(l) Row(l, "nm", "Customer")},
             {"frmItemListGrid", Sub(l) Row(l, "nm", picks.Dequeue())},
             {"SalesOrderTranGST", Sub(f)
                                       For Each it In {"Pain Tablet|45.50", "Cough Syrup|50"}
                                           picks.Enqueue(it.Split("|"c)(0))
                                           Click(f, "btnAdd")
                                           Type(f, "txtQty", "1")
                                           Type(f, "txtBillRate", it.Split("|"c)(1))
                                           Click(f, "btnEdit")
                                       Next
                                   End Sub}})
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Dim order = oSQL.openQuery("SELECT journalGUID, voucher_no, dr_amt, tax_amt, RoundOffAmt FROM SalesOrder WHERE hID = (SELECT MAX(hID) FROM SalesOrder WHERE dr_side = 0)").Rows(0)
        Assert.AreEqual({"Pain Tablet 12% 5.46", "Cough Syrup 18% 9.00"}, Gst(order(0), "SalesOrderDetails"))
        Assert.AreEqual({95.5D, 14.46D, 0.04D}, {order(2), order(3), order(4)})

        Dim listed As New List(Of Object), left As New List(Of Object)
        Menu("ConvertSalesOrderToSalesToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmSaleOrderList", Sub(f)
                                      Dim g = CType(f.Controls.Find("GridControl1", True)(0), DevExpress.XtraGrid.GridControl)
                                      Dim shown = Function() CType(g.Controls(0), DataGridView).Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, DataRowView)("voucher_no")).ToList()
                                      listed = shown()
                                      CType(g.MainView, DevExpress.XtraGrid.Views.Grid.GridView).SelectRow(listed.IndexOf(order(1)))
                                      Click(f, "btnSaveDetails")
                                      left = shown() ' the list as it is read again
                                  End Sub},
             {"frmLOOKList", AddressOf Batch}})
        Assert.AreEqual({"Completed successfully"}, Said)
        Assert.AreEqual(1, listed.LongCount(Function(v) v.Equals(order(1)))) ' one row an order, whatever its lines
        Assert.AreEqual(True, oSQL.Run.GetValue("SELECT is_memo FROM SalesOrder WHERE journalGUID = '" & CStr(order(0)).Trim & "'"))
        CollectionAssert.DoesNotContain(left, order(1)) ' converted, it leaves the list
        Dim bill = oSQL.Run.GetValue("SELECT journalGUID FROM journal WHERE EntryType = 'Sales' AND dr_side = 0 AND journal_remarks = 'Sales from online order no " & CStr(order(1)) & "'")
        Assert.AreEqual({"Pain Tablet 12% 12.00", "Cough Syrup 18% 9.00"}, Gst(bill)) ' one each at the trade rate of its batch
        Assert.AreEqual(21, oSQL.Run.GetValue("SELECT tax_amt FROM journalDetails WHERE journalGUID = '" & CStr(bill).Trim & "'"))
    End Sub

    ' Sales Return: a credit note for a customer is saved and stored as the customer's sales return; in its details one of
    ' each GST item sold to the customer comes back (the customer's sale of it picked as the MRP box is left), at 45.50 with
    ' 12 % GST and at 50 with 18 %, the GST picked as the option to take it from the item is off in a new company: the lines
    ' store 45.50 and 5.46, 50 and 9, and the note rounds once, in its round-off. Adj, under a culture of decimal commas,
    ' lists the customer's sales above the note's net of 109.96.
    <Test>
    Public Sub SalesReturnVoucherIsSaved()
        Dim picks As New Queue(Of String), sales = -1
        Menu("SalesReturnToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"CustomerListRoute", Sub(l) Row(l, "nm", "Customer")},
             {"frmSalesReturnMedicineWholeSale", Sub(f)
                                                     Click(f, "btnAdd")
                                                     Pick(f, "cboCrAc", "Customer")
                                                     Click(f, "btnEdit")
                                                     Click(f, "btnOpenDetails")
                                                 End Sub},
             {"frmItemList", Sub(l) Row(l, "nm", picks.Dequeue())},
             {"frmLOOKList", AddressOf Batch},
             {"frmSalesRetuTranWholesale", Sub(f)
                                               For Each ln In {"Pain Tablet|45.50|12% GST", "Cough Syrup|50|18% GST"}
                                                   Dim v = ln.Split("|"c)
                                                   picks.Enqueue(v(0))
                                                   Click(f, "btnAdd")
                                                   Type(f, "txtQty", "1")
                                                   Type(f, "txtBillRate", v(1))
                                                   Pick(f, "cboTaxPercent", v(2))
                                                   Click(f, "btnEdit")
                                               Next
                                               Dim culture = Threading.Thread.CurrentThread.CurrentCulture
                                               Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE") ' a decimal comma
                                               Click(f, "btnAdj")
                                               Threading.Thread.CurrentThread.CurrentCulture = culture
                                           End Sub},
             {"frmListBrow", Sub(l) sales = Ctl(Of DataGridView)(l, "DataGridView1").RowCount}})
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Assert.Greater(sales, 0)
        Assert.AreEqual(oSQL.Run.GetValue("SELECT COUNT(*) FROM journal WHERE EntryType = 'Sales' AND entryScreen = 'Sales' AND dr_side = 0 AND CrAccID = 35 AND dr_amt > 109.96"), sales)
        Assert.AreEqual(1, oSQL.Run.GetValue("SELECT COUNT(*) FROM journal WHERE EntryType = 'SalesReturn' AND dr_side = 1 AND CrAccID = 35"))
        Dim guid = oSQL.Run.GetValue("SELECT journalGUID FROM journal WHERE EntryType = 'SalesReturn' AND dr_side = 1 AND CrAccID = 35")
        Assert.AreEqual({"Pain Tablet 12% 5.46", "Cough Syrup 18% 9.00"}, Gst(guid))
        Assert.AreEqual({"45.50", "50.00"}, Taxable(guid))
        Assert.AreEqual("14.46|0.04|110.00", Totals(guid))
    End Sub

    ' Sales Return with the options' printer type DMP80: a credit note saved before any item line is entered is printed
    ' as a text note (CrNote1, CrNote2); its preview's text view holds the note's title and its NET.
    <TestCase("CrNote1")>
    <TestCase("CrNote2")>
    Public Sub SalesReturnWithoutItemLinesPrintsAsTextForADotMatrixPrinter(layout As String)
        Dim shown = "", restore = ChooseOptions("_PrinterType", "DMP80", "_CrNote", layout)
        Try
            Menu("SalesReturnToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
                 {"CustomerListRoute", Sub(l) Row(l, "nm", "Customer")},
                 {"frmSalesReturnMedicineWholeSale", Sub(f)
                                                         Click(f, "btnAdd")
                                                         Pick(f, "cboCrAc", "Customer")
                                                         Click(f, "btnEdit")
                                                         Click(f, "btnPrint")
                                                     End Sub},
                 {"frmPRINT_PREVIEW", Sub(p)
                                          Do While p.Visible AndAlso Said.Count = 0 AndAlso Ctl(Of Control)(p, "Label1").Text = "" : Application.DoEvents() : Loop
                                          Ctl(Of CheckBox)(p, "chkDvg").Checked = True
                                          shown = String.Join(vbLf, Ctl(Of DataGridView)(p, "tDosDVG").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
                                      End Sub}})
        Finally
            restore()
        End Try
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Assert.IsTrue(shown.Contains("CREDIT NOTE") AndAlso shown.Contains("NET"), shown)
    End Sub

    ' Entry-level > Stock Transfer / Binning (frmStockTransfer as its menu item opens it past the developer's file it asks
    ' for): a transfer from one branch to another is saved and a line of an item in stock is entered through Open Details;
    ' its tax comes from the item's rate in the transfer's own tax list, its rate from the batch's net rate (560.56 / 11 =
    ' 50.96, bought above) and its amount keeps the paise: 3 x 50.96 = 152.88.
    <Test>
    Public Sub StockTransferLineIsSaved()
        Ledger("Godown Branch", 13) ' a second branch
        Run(Sub()
                Using f As New HisabGST.frmStockTransfer : f.ShowDialog() : End Using
            End Sub, New Dictionary(Of String, Action(Of Form)) From {
             {"frmStockTransfer", Sub(f)
                                      Click(f, "btnAdd")
                                      Pick(f, "cboCrAc", "Branch / Divisions")
                                      Pick(f, "cboDrAc", "Godown Branch")
                                      Click(f, "btnEdit")
                                      Click(f, "btnOpenDetails")
                                  End Sub},
             {"frmItemListsStockGrid", Sub(l) Row(l, "nm", "Pain Tablet")},
             {"frmLOOKList", AddressOf Batch},
             {"frmStockTransferDetails", Sub(f)
                                             Click(f, "btnAdd")
                                             Type(f, "txtTotSaleQty", "3")
                                             Click(f, "btnEdit")
                                         End Sub},
             {"frmErrorBox", Sub(b)
                                 Said.Add(Ctl(Of Control)(b, "txtError").Text.Trim)
                                 b.Close()
                             End Sub}})
        ' as the details close, frmStockTransfer hands MakeBillWiseDue the From branch's GUID: its error box, left as it is
        Assert.AreEqual(1, Said.Count, String.Join(vbLf, Said))
        StringAssert.StartsWith("Conversion from string", Said(0))
        Dim guid = oSQL.Run.GetValue("SELECT journalGUID FROM journal WHERE entryScreen = 'StockTransfer' AND dr_side = 1")
        Assert.AreEqual("Pain Tablet|3|12", oSQL.Run.GetValue("SELECT i.nm + '|' + CONVERT(varchar(20), CONVERT(int, t.totSaleQty)) + '|' + CONVERT(varchar(20), CONVERT(int, t.TaxPercent)) FROM ItemTran t INNER JOIN items i ON t.ItemID = i.hID WHERE t.journalGUID = '" & CStr(guid).Trim & "'"))
        Assert.AreEqual(152.88D, oSQL.Run.GetValue("SELECT NetAmt FROM ItemTran WHERE journalGUID = '" & CStr(guid).Trim & "'"))
    End Sub

    ' Stock Transfer (the window StockTransfer): a transfer saved today as its save leaves it (EntryType StockTransfer, no
    ' CrAccGUID) is opened for edit by the admin, whose rights include the one-day edit bound; the edit is let in, with no message.
    <Test>
    Public Sub StockTransferSavedTodayOpensForEdit()
        oSQL.Run.NonQuery("INSERT INTO StockTransferJournal (journalGUID, journal_dt, voucher_no, FromLocation, ToLocation, EntryType) VALUES (NEWID(), '2024-06-01', 1, 'A', 'B', 'StockTransfer')")
        Dim caption = ""
        Run(Sub()
                Using f As New HisabGST.StockTransfer : f.ShowDialog() : End Using
            End Sub, New Dictionary(Of String, Action(Of Form)) From {
             {"StockTransfer", Sub(f)
                                   Click(f, "btnEdit")
                                   caption = Ctl(Of Button)(f, "btnEdit").Text
                               End Sub}})
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Assert.AreEqual("&Save", caption)
    End Sub
End Class
