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
        Said.Clear()
        Dim failed = FormsTests.WithWatch(
            Sub() GetType(HisabGST.aMDIParent_SQL).GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Main, {Main, EventArgs.Empty}), Nothing,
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

    Private Shared Function Balance(acc As Integer) As Decimal
        Dim v = oSQL.Run.GetValue("SELECT NetBalance FROM AccBal WHERE accID = " & acc)
        Return If(v Is Nothing OrElse IsDBNull(v), 0D, CDec(v))
    End Function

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

    ' Cash Book > Payment, Receipt, Contra and Journal Proper: one voucher each; the Dr account's balance rises by the
    ' amount and the Cr account's falls, and the voucher is stored under its screen.
    <TestCase("PaymentToolStripMenuItem_Click", "CashbookPaymentNew", "Payment", "Indirect Expenses", 34, "Cash", 27)>
    <TestCase("ReceiptToolStripMenuItem_Click", "CashbookReceiveNew", "Receive", "Cash", 27, "Customer", 35)>
    <TestCase("ContraToolStripMenuItem_Click", "CashbookContra", "Contra", "Bank Accounts", 28, "Cash", 27)>
    <TestCase("JournalProperToolStripMenuItem_Click", "JournalEntry", "Journal", "Indirect Expenses", 34, "Capital Account", 7)>
    Public Sub CashBookAndJournalVoucherIsSavedAndPostedToBothLedgers(handler As String, form As String, screen As String, dr As String, drID As Integer, cr As String, crID As Integer)
        Dim dr0 = Balance(drID), cr0 = Balance(crID)
        Menu(handler, New Dictionary(Of String, Action(Of Form)) From {{form, Voucher(dr, cr, 1234.5D)},
             {"frmPayableAccountsList", Sub(l) Choose(l, "AccountsList", dr)}}) ' Payment asks for the payee as the date is left
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Assert.AreEqual(dr0 + 1234.5D, Balance(drID))
        Assert.AreEqual(cr0 - 1234.5D, Balance(crID))
        Assert.AreEqual(1, oSQL.Run.GetValue("SELECT COUNT(*) FROM journal WHERE entryScreen = '" & screen & "' AND dr_side = 1 AND DrAccID = " & drID & " AND CrAccID = " & crID & " AND dr_amt = 1234.5"))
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
                               Ctl(Of ComboBox)(f, "cboTaxType").SelectedIndex = Ctl(Of ComboBox)(f, "cboTaxType").FindStringExact("GST 0%")
                               Click(f, "btnEdit")
                           End Sub}})
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Dim item = oSQL.Run.GetValue("SELECT hID FROM ItemsList WHERE nm = 'Test Soap'")
        Assert.IsNotNull(item)

        Dim sup0 = Balance(36)
        Menu("PurchaseRegisterToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"VendorList", Sub(l) Row(l, "nm", "Supplier")},
             {"frmPurchaseMedicineWholesale", Sub(f)
                                                  Click(f, "btnAdd")
                                                  Ctl(Of Control)(f, "dtJournalDt").Focus() ' the supplier list opens as the date is left
                                                  Type(f, "txtVouNum", "P-1")
                                                  Click(f, "btnEdit")
                                                  Click(f, "btnOpenDetails")
                                              End Sub},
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

    ' Purchase Return: part of the item bought above goes back to the supplier, its line entered through Open Details
    ' from the batch in stock; the return's line is stored and the supplier's balance rises by the return amount.
    <Test>
    Public Sub PurchaseReturnOfPartOfTheItemIsSavedWithItsLine()
        Dim sup0 = Balance(36)
        Menu("PurchaseReturnToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmPurchaseReturn", Sub(f)
                                       Click(f, "btnAdd")
                                       Pick(f, "cboCrAc", "Supplier")
                                       Type(f, "txtVouNum", "PR-1")
                                       Click(f, "btnEdit")
                                       Click(f, "btnOpenDetails")
                                   End Sub},
             {"frmItemListGrid", Sub(l) Row(l, "nm", "Test Soap")},
             {"frmLOOKList", AddressOf Batch},
             {"frmPurRetuTranWholesaleGST", Sub(f)
                                                Click(f, "btnAdd")
                                                Type(f, "txtQty", "2")
                                                Click(f, "btnEdit")
                                            End Sub}})
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Dim guid = oSQL.Run.GetValue("SELECT journalGUID FROM journal WHERE EntryType = 'PurchaseReturn' AND voucher_id = 'PR-1'")
        Assert.AreEqual(2, oSQL.Run.GetValue("SELECT SUM(qty) FROM ItemTran WHERE journalGUID = '" & CStr(guid).Trim & "'"))
        Assert.AreEqual(80, oSQL.Run.GetValue("SELECT dr_amt FROM journal WHERE journalGUID = '" & CStr(guid).Trim & "'"))
        Assert.AreEqual(sup0 + 80, Balance(36))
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

    ' Sales Return: a credit note for a customer is saved and stored as the customer's sales return.
    <Test>
    Public Sub SalesReturnVoucherIsSaved()
        Menu("SalesReturnToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"CustomerListRoute", Sub(l) Row(l, "nm", "Customer")},
             {"frmSalesReturnMedicineWholeSale", Sub(f)
                                                     Click(f, "btnAdd")
                                                     Pick(f, "cboCrAc", "Customer")
                                                     Click(f, "btnEdit")
                                                 End Sub}})
        Assert.IsEmpty(Said, String.Join(vbLf, Said))
        Assert.AreEqual(1, oSQL.Run.GetValue("SELECT COUNT(*) FROM journal WHERE EntryType = 'SalesReturn' AND dr_side = 1 AND CrAccID = 35"))
    End Sub
End Class
