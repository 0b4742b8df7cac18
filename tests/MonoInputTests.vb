Imports NUnit.Framework
Imports HisabSys.DataMaster

''' <summary>Jobs where Mono and .NET differ, each from its menu in a company of its own: a unit and two items
''' bought from the template's supplier are made first, as EntryTests makes them. The item master is worked with keys and
''' the mouse as Mono's X11 driver delivers them: keys as the X key events SendKeys makes, sent to the window that holds
''' the focus; a mouse press and release posted to the window under the pointer (a combo's open list is a window of its
''' own); each step after the form's message loop has handled the one before, as a user waits to see it.</summary>
<TestFixture>
Public Class MonoInputTests
    Private Shared Co As String, Main As HisabGST.aMDIParent_SQL
    Private Const Hidden = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.Instance
    Private Shared ReadOnly XplatUI As Type = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUI")

    <OneTimeSetUp>
    Public Shared Sub OpenCompany()
        Co = TestMain.Open("Mono Input Traders")
        TestMain.LogIn()
        Main = New HisabGST.aMDIParent_SQL
        EntryTests.Main = Main ' EntryTests.Menu runs the handlers of this main window
        EntryTests.Menu("SimpleToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"Units_Simple", Sub(f)
                                  EntryTests.Click(f, "btnAdd")
                                  EntryTests.Type(f, "txtNM", "Pieces")
                                  EntryTests.Type(f, "txtSymbol", "PCS")
                                  EntryTests.Click(f, "btnEdit")
                              End Sub}})
        For Each nm In {"Bath Soap", "Hand Wash"}
            EntryTests.Menu("ItemsProductsToolStripMenuItem_Click_1", New Dictionary(Of String, Action(Of Form)) From {
                 {"frmItems1", Sub(f)
                                   EntryTests.Click(f, "btnAdd")
                                   EntryTests.Type(f, "txtNM", nm)
                                   EntryTests.Type(f, "txtHSN", If(nm = "Bath Soap", "3401", "3402"))
                                   EntryTests.Pick(f, "cboUnit", "PCS")
                                   EntryTests.Pick(f, "cboTaxType", "12% GST")
                                   EntryTests.Click(f, "btnEdit")
                               End Sub}})
        Next
        Dim items As New Queue(Of String)({"Bath Soap", "Hand Wash"})
        EntryTests.Menu("PurchaseRegisterToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"VendorList", Sub(l) Row(l, "Supplier")},
             {"frmPurchaseMedicineWholesale", EntryTests.NewPurchase("P-1")},
             {"frmItemListGrid", Sub(l) Row(l, items.Dequeue())},
             {"frmPurTranWholesaleGST", Sub(f)
                                            For i = 1 To 2
                                                EntryTests.Click(f, "btnAdd")
                                                EntryTests.Type(f, "txtQty", "10")
                                                EntryTests.Type(f, "txtBillRate", "40")
                                                EntryTests.Type(f, "txtTradeRate", "40")
                                                EntryTests.Type(f, "txtMrpAll", "50")
                                                CType(EntryTests.Ctl(Of Control)(f, "dtExpDt"), Object).Value = New Date(2027, 12, 31)
                                                EntryTests.Click(f, "btnEdit")
                                            Next
                                        End Sub}})
        Assert.IsEmpty(EntryTests.Said, String.Join(vbLf, EntryTests.Said))
        Assert.AreEqual(2, oSQL.Run.GetValue("SELECT COUNT(DISTINCT ItemID) FROM CurrentItemTran WHERE CrAccID = 36"))
    End Sub

    <OneTimeTearDown>
    Public Shared Sub DeleteCompany()
        EntryTests.Main = Nothing
        TestMain.Close(Co, Main) : Co = Nothing
    End Sub

    ''' <summary>The row of a list window (its BindingSource obs) whose name is given, as the user picks it.</summary>
    Private Shared Sub Row(l As Form, nm As String)
        Dim obs = CType(l.GetType.GetField("obs", Hidden).GetValue(l), BindingSource)
        obs.Position = obs.List.Cast(Of DataRowView).ToList.FindIndex(Function(r) CStr(r("nm")).Trim = nm)
    End Sub

    ''' <summary>Runs a menu handler of the main window; the form named gets its steps one by one, 0.4 s apart while it
    ''' is the top window, and is closed after the last. Message boxes are closed and their texts kept in Said.</summary>
    Private Shared Sub Run(handler As String, form As String, ParamArray steps As Action(Of Form)())
        EntryTests.Said.Clear()
        Dim failed = FormsTests.WithWatch(
            Sub() GetType(HisabGST.aMDIParent_SQL).GetMethod(handler, Hidden).Invoke(Main, {Main, EventArgs.Empty}), Nothing,
            Function(f)
                If BoxText(f) IsNot Nothing Then EntryTests.Said.Add(BoxText(f)) : f.Later(New MethodInvoker(AddressOf f.Close)) : Return True
                If f.GetType.Name <> form Then Return False
                Dim i = 0, t As New Timer With {.Interval = 400}
                AddHandler t.Tick, Sub()
                                       If Application.OpenForms.Cast(Of Form).Last() IsNot f Then Return
                                       If i < steps.Length Then steps(i)(f) : i += 1 Else t.Dispose() : f.Close()
                                   End Sub
                t.Start()
                Return True
            End Function)
        Assert.IsEmpty(failed, String.Join(vbLf, failed) & vbLf & String.Join(vbLf, EntryTests.Said))
    End Sub

    ''' <summary>Keys typed (SendKeys' notation) as the X key events that SendKeys makes, for the window with the focus.</summary>
    Private Shared Function Typed(keys As String) As Action(Of Form)
        Return Sub(f)
                   GetType(SendKeys).GetMethod("Parse", Hidden).Invoke(Nothing, {keys})
                   Dim queue = CType(GetType(SendKeys).GetField("keys", Hidden).GetValue(Nothing), Collections.Queue)
                   XplatUI.GetMethod("SendInput", Hidden).Invoke(Nothing, {XplatUI.GetMethod("GetFocus", Hidden).Invoke(Nothing, Nothing), queue})
                   queue.Clear()
               End Sub
    End Function

    ''' <summary>A mouse click: the press, then the release, each posted to the window under the pointer at a point of it.</summary>
    Private Shared Function Mouse(under As Func(Of Form, Control), at As Func(Of Form, Point)) As Action(Of Form)()
        Dim msg = GetType(Control).Assembly.GetType("System.Windows.Forms.Msg")
        Dim post = XplatUI.GetMethod("PostMessage", Hidden, Nothing, {GetType(IntPtr), msg, GetType(IntPtr), GetType(IntPtr)}, Nothing)
        Return {&H201, &H202}.Select(Function(m) CType(Sub(f)
                                                            Dim c = under(f), p = at(f)
                                                            post.Invoke(Nothing, {c.Handle, [Enum].ToObject(msg, m), New IntPtr(If(m = &H201, 1, 0)), New IntPtr(p.Y << 16 Or p.X)})
                                                        End Sub, Action(Of Form))).ToArray()
    End Function

    ''' <summary>A click in the middle of a control of the form.</summary>
    Private Shared Function Click(name As String) As Action(Of Form)()
        Return Mouse(Function(f) EntryTests.Ctl(Of Control)(f, name), Function(f) New Point(EntryTests.Ctl(Of Control)(f, name).Width \ 2, 5))
    End Function

    ''' <summary>A click on a combo's arrow, which opens its list.</summary>
    Private Shared Function Arrow(name As String) As Action(Of Form)()
        Return Mouse(Function(f) EntryTests.Ctl(Of Control)(f, name), Function(f) New Point(EntryTests.Ctl(Of Control)(f, name).Width - 8, 5))
    End Function

    ''' <summary>A click on an item of a combo's open list (under Mono a window of its own, the combo's listbox_ctrl).</summary>
    Private Shared Function Item(name As String, text As String) As Action(Of Form)()
        Return Mouse(Function(f) CType(GetType(ComboBox).GetField("listbox_ctrl", Hidden).GetValue(EntryTests.Ctl(Of ComboBox)(f, name)), Control),
                     Function(f)
                         Dim c = EntryTests.Ctl(Of ComboBox)(f, name)
                         Return New Point(10, c.FindStringExact(text) * c.ItemHeight + c.ItemHeight \ 2)
                     End Function)
    End Function

    ''' <summary>A click on the HSN Description cell of a row of the grid of HSN and Description.</summary>
    Private Shared Function Description(row As Integer) As Action(Of Form)()
        Dim grid As Func(Of Form, Control) = Function(f) EntryTests.Ctl(Of Control)(f, "GridControl1").Controls(0)
        Return Mouse(grid, Function(f)
                               Dim r = CType(grid(f), DataGridView).GetCellDisplayRectangle(3, row, False)
                               Return New Point(r.X + r.Width \ 2, r.Y + r.Height \ 2)
                           End Function)
    End Function

    ' HSN and Description: Fill Items, a description typed into the first item code's row, Save; opened again, one typed
    ' into the second's, Save: each description stays whole in its own row (the "P" that starts the second is typed into
    ' its cell, not taken by the grid's incremental search).
    <Test>
    Public Sub HsnDescriptionsTypedStayInTheirRows()
        Run("HSNAndDescriptionToolStripMenuItem_Click", "frmItemHSN",
            {CType(Sub(f) EntryTests.Click(f, "btnFillItems"), Action(Of Form))}.Concat(Description(0)).Append(Typed("Paracetamol tablets")).Concat(Click("btnSaveDetails")).ToArray())
        Run("HSNAndDescriptionToolStripMenuItem_Click", "frmItemHSN", Description(1).Append(Typed("Pathology collection services")).Concat(Click("btnSaveDetails")).ToArray())
        Assert.AreEqual({"Completed Successfully"}, EntryTests.Said)
        Assert.AreEqual({"Paracetamol tablets", "Pathology collection services"}, {"3401", "3402"}.Select(Function(h) CStr(oSQL.Run.GetValue("SELECT description FROM ItemHSN WHERE hsn = '" & h & "'")).Trim))
    End Sub

    ' Items/Products with keys and the mouse: Add, the name typed, the unit and the tax rate each picked from its list by
    ' mouse, Save clicked: the item is stored with them.
    <Test>
    Public Sub ItemMasterTakesAnItemMadeByKeysAndMouse()
        Run("ItemsProductsToolStripMenuItem_Click_1", "frmItems1",
            Click("btnAdd").Append(Typed("Key Soap")).Concat(Arrow("cboUnit")).Concat(Item("cboUnit", "PCS")).
            Concat(Arrow("cboTaxType")).Concat(Item("cboTaxType", "18% GST")).Concat(Click("btnEdit")).ToArray())
        Assert.IsEmpty(EntryTests.Said, String.Join(vbLf, EntryTests.Said))
        Assert.AreEqual("PCS|18% GST", oSQL.Run.GetValue("SELECT u.UnitSymbol + '|' + t.nm FROM items i JOIN Units u ON u.hID = i.unitID JOIN ListMaster t ON t.hID = i.taxID WHERE i.nm = 'Key Soap'"))
    End Sub
    ' Customer Discount Chart: the item chart recreated, a discount typed into the second item's row (its current row),
    ' Save: the empty rows are removed from the bound grid, and the chart keeps the row chosen, with its discount, alone.
    <Test>
    Public Sub DiscountChartKeepsTheItemRowChosen()
        Dim customer = 0
        EntryTests.Menu("ToolStripMenuCustDiscount_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmCustDiscChart", Sub(f)
                                      customer = CInt(CType(f.GetType.GetField("obs", Hidden).GetValue(f), BindingSource).Current("hID"))
                                      EntryTests.Click(f, "btnDiscountChart")
                                  End Sub},
             {"frmDiscountChart", Sub(f)
                                      EntryTests.Click(f, "btnCreateItemDisc")
                                      Dim g = EntryTests.Ctl(Of DataGridView)(f, "dgvItemDiscount")
                                      Assert.AreEqual("Hand Wash", CStr(g(0, 1).Value).Trim)
                                      g.CurrentCell = g(1, 1) : g.BeginEdit(True) : g.EditingControl.Text = "4" : g.EndEdit()
                                      EntryTests.Click(f, "btnSaveItemDisc")
                                  End Sub}})
        Assert.IsEmpty(EntryTests.Said, String.Join(vbLf, EntryTests.Said))
        Assert.AreEqual("Hand Wash|-4", oSQL.Run.GetValue("SELECT i.nm + '|' + CONVERT(varchar(20), CONVERT(int, d.TradeDiscPercent)) FROM item_discount d JOIN items i ON i.hID = d.itemID WHERE d.customerid = " & customer))
        Assert.AreEqual(1, oSQL.Run.GetValue("SELECT COUNT(*) FROM item_discount WHERE customerid = " & customer))
    End Sub

    ' Purchase Order: Fill Items lists both items bought from the supplier (under Mono the grid, freshly bound, has no
    ' row selected yet) and takes an order typed into the second item's row; the line is saved with the order.
    <Test>
    Public Sub PurchaseOrderFillItemsListsTheItemsBoughtAndTakesTheOrder()
        Dim listed = ""
        EntryTests.Menu("PurchaseOrderToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmPOMedicineWholesale", Sub(f)
                                            EntryTests.Click(f, "btnAdd")
                                            EntryTests.Pick(f, "cboCrAc", "Supplier")
                                            EntryTests.Click(f, "btnEdit")
                                            EntryTests.Click(f, "btnOpenDetails")
                                        End Sub},
             {"frmPOTranWholesale", Sub(f)
                                        EntryTests.Type(f, "txtDays", "30")
                                        EntryTests.Click(f, "btnFillItems")
                                        Dim g = EntryTests.Ctl(Of DataGridView)(f, "dgvPurchaseOrder")
                                        listed = String.Join(",", g.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value).Trim)) & If(g.Enabled, "", " (locked)")
                                        g.CurrentCell = g(4, 1) : g.BeginEdit(True) : g.EditingControl.Text = "6" : g.EndEdit()
                                        EntryTests.Click(f, "btnSaveDetails")
                                    End Sub}})
        Assert.IsEmpty(EntryTests.Said, String.Join(vbLf, EntryTests.Said))
        Assert.AreEqual("Bath Soap,Hand Wash", listed)
        Assert.AreEqual("Hand Wash|6", oSQL.Run.GetValue("SELECT nm + '|' + CONVERT(varchar(20), CONVERT(int, qty)) FROM PurchaseOrderDetails"))
    End Sub

    ' Student, then its Documents: a picture picked in the file dialog is saved with its title; opened again, the
    ' documents show it, and the picture is kept in the install folder's photos under the document's id.
    <Test>
    Public Sub StudentDocumentShowsAgain()
        ' in a folder of its own: Mono's file dialog draws thumbnails of the pictures in the folder it shows, on a thread
        ' that can hold it up as it closes
        Dim picture = IO.Path.Combine(IO.Directory.CreateDirectory(IO.Path.Combine(SqlServerStandIn.Home, "pictures")).FullName, "admit card.jpg"), opened = 0, shown = False
        Using b As New Bitmap(64, 48) : b.Save(picture, Imaging.ImageFormat.Jpeg) : End Using
        EntryTests.Menu("StudentToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmStudent", Sub(f)
                                EntryTests.Click(f, "btnAdd")
                                EntryTests.Type(f, "txtNM", "Asha Rao")
                                EntryTests.Click(f, "btnEdit")
                                EntryTests.Click(f, "cmdDocuments")
                                EntryTests.Click(f, "cmdDocuments")
                            End Sub},
             {"frmDocuments", Sub(f)
                                  opened += 1
                                  If opened = 2 Then shown = EntryTests.Ctl(Of PictureBox)(f, "PictureBox1").Image IsNot Nothing : Return
                                  EntryTests.Click(f, "btnAdd")
                                  EntryTests.Click(f, "btnBrowFile")
                                  EntryTests.Type(f, "txtTitle", "Admit card")
                                  EntryTests.Click(f, "btnEdit")
                              End Sub},
             {"DialogForm", Sub(d) ' Mono's file dialog: the file name typed, Open
                                d.Controls.OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = picture
                                d.Controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                            End Sub}})
        Assert.IsEmpty(EntryTests.Said, String.Join(vbLf, EntryTests.Said))
        Dim guid = CStr(oSQL.Run.GetValue("SELECT d.hGUID FROM Documents d JOIN acclist a ON a.hID = d.Ref_hID_Value WHERE a.nm = 'Asha Rao' AND d.FileTitle = 'Admit card'")).Trim
        Assert.IsTrue(IO.File.Exists(IO.Path.Combine(SqlServerStandIn.Home, "photos", guid & ".jpg")), guid)
        Assert.IsTrue(shown)
    End Sub
End Class
