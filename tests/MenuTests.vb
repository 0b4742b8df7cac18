Imports NUnit.Framework
Imports HisabSys

''' <summary>The main window's System, List-tables and Utility menus as a user runs them: aMDIParent_SQL set up as
''' Sub Main and Config.Init.Submit set it up, a company open and admin logged in; each item is clicked and the window
''' the menu map names must open with no other window (error box) and no exception, then it is closed.</summary>
<TestFixture>
Public Class MenuTests
    Private Shared Co As String, Main As HisabGST.aMDIParent_SQL

    <OneTimeSetUp>
    Public Sub ShowMainWindow()
        Co = TestMain.Open("Menu Test Traders") ' at the start, before the main window shows
        Main = New HisabGST.aMDIParent_SQL
        Dim failed = TestMain.Show(Main)
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
        TestMain.LogIn()
    End Sub

    <OneTimeTearDown>
    Public Sub CloseMainWindow()
        TestMain.Close(Co, Main) : Co = Nothing
    End Sub

    ''' <summary>Clicks the item (a hidden one through its Click, as its shortcut key runs it) and answers the window
    ''' <paramref name="expect"/> names (type, and text start after ':') as the user would; returns the failures.</summary>
    Private Shared Function Run(name As String, expect As String, Optional work As Action = Nothing, Optional drive As Action(Of Form) = Nothing, Optional yes As String() = Nothing) As List(Of String)
        Dim mi = MenuItems(CType(Main.Controls("My_MenuStrip"), MenuStrip).Items).OfType(Of ToolStripMenuItem).FirstOrDefault(Function(i) i.Name = name), opened = False
        Dim failed = FormsTests.WithWatch(
            Sub()
                If work IsNot Nothing Then
                    work()
                ElseIf mi.Available Then
                    mi.PerformClick()
                Else
                    GetType(ToolStripMenuItem).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(mi, {EventArgs.Empty})
                End If
                Dim clock = Stopwatch.StartNew()
                Do While clock.ElapsedMilliseconds < If(opened, 300, If(expect Is Nothing, 1000, 10000)) : Application.DoEvents() : Threading.Thread.Sleep(10) : Loop
            End Sub, New HashSet(Of Form)({Main}),
            Function(f)
                Dim e = If(expect, "").Split({":"c}, 2)
                If opened AndAlso f.GetType.Name = "frmMSG" AndAlso If(yes, {}).Any(Function(y) Shows(f).Contains(y)) Then ' a message the drive expects: OK (Yes)
                    f.ClickLater("btnOK")
                    Return True
                End If
                If opened OrElse f.GetType.Name <> e(0) OrElse (e.Length > 1 AndAlso Not Shows(f).Contains(e(1))) Then Return False
                opened = True
                Select Case e(0)
                    Case "frmLOGIN"
                        TestMain.Admin(f)
                    Case "frmPERIODx" ' the user types the company's year from its second month
                        CType(f.Controls.Find("TxtBoxDt1", True)(0), Object).Value = BusinessData.Options.Company.OpeningDt.AddMonths(1)
                        CType(f.Controls.Find("TxtBoxDt2", True)(0), Object).Value = BusinessData.Options.Company.ClosingDt
                        f.ClickLater("btnOK")
                    Case "frmMSG", "frmQUIT"
                        f.ClickLater("btnOK")
                    Case Else ' what the user does in it, then until it closes: a Close while it loads is lost
                        If drive IsNot Nothing Then f.Later(New MethodInvoker(Sub() drive(f)))
                        Dim t As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler t.Tick, Sub()
                                               If Not f.Visible Then
                                                   t.Dispose()
                                               ElseIf f.CancelButton IsNot Nothing Then ' Esc, as the user leaves it
                                                   f.CancelButton.PerformClick()
                                               Else
                                                   f.Close()
                                               End If
                                           End Sub
                End Select
                Return True
            End Function)
        If expect IsNot Nothing AndAlso Not opened Then failed.Insert(0, expect & " did not open")
        If failed.Contains("timeout") Then Main.Dispose() : Main = New HisabGST.aMDIParent_SQL : TestMain.Show(Main) ' the watch's time-out closed every other window
        Return failed
    End Function

    ' (menu item, the window it opens: type[:text]; none for an item with no handler or a disabled one)
    Private Shared ReadOnly Items As Object()() = {
        New Object() {"OpenCompanyToolStripMenuItem", "frmOPENCO"}, New Object() {"CreateNewCompanyToolStripMenuItem", "frmCREATECO"},
        New Object() {"CompanyInfoToolStripMenuItem", "frmCOMPANY"}, New Object() {"GeneralOptionsToolStripMenuItem", "frmGeneralOptions"},
        New Object() {"ScreenOptionToolStripMenuItem", "frmScreenOption"}, New Object() {"mnuPreviousCompany", "frmPreviousCompany"},
        New Object() {"UserToolStripMenuItem", "frmLOGIN"}, New Object() {"UserManagerToolStripMenuItem", "frmUSER_MANAGER"},
        New Object() {"PrivilegeManagerToolStripMenuItem", "UserPrivilege"}, New Object() {"LanGlobalToolStripMenuItem", "MessageBoxForm:LAN.MDB does not exist"},
        New Object() {"AboutHISABToolStripMenuItem", Nothing}, New Object() {"ToolStripMenuItemVersion", "VersionInformation"},
        New Object() {"HelpToolStripMenuItem", Nothing},
        New Object() {"SuppliersToolStripMenuItem", "frmVendor"}, New Object() {"CustomersToolStripMenuItem", "frmCustomer"},
        New Object() {"PatientToolStripMenuItem", "frmPatient"}, New Object() {"StudentToolStripMenuItem", "frmStudent"},
        New Object() {"ToolStripMenuItem2", "frmEmployee"}, New Object() {"ItemsProductsToolStripMenuItem", "frmItems1"},
        New Object() {"ManufacturingToolStripMenuItem", "frmManufactItems"}, New Object() {"ServicesToolStripMenuItem", "frmService"},
        New Object() {"OpeningStockToolStripMenuItem", "frmOpenStockMedicine"}, New Object() {"mnuDrugList", "frmDrugType"},
        New Object() {"HSNAndDescriptionToolStripMenuItem", "frmItemHSN"}, New Object() {"ToolStripMenuCustDiscount", "frmCustDiscChart"},
        New Object() {"TransactionImportModelToolStripMenuItem", "ImportModel"},
        New Object() {"CreateSupplierWiseManufacturerToolStripMenuItem", "MessageBoxForm:Completed Successfully"},
        New Object() {"TransporterToolStripMenu", "frmTransport"}, New Object() {"AccountsHeadBundleToolStripMenuItem", "frmHeadListBundle"},
        New Object() {"ToolStripMenuItemActvateTax", "frmTax"}, New Object() {"GSTInformationToolStripMenuItem", "frmGstInfo"},
        New Object() {"ContactListToolStripMenuItem", "frmContacts"}, New Object() {"TaskManagerToolStripMenuItem", "frmTaskSchedule"},
        New Object() {"PrintBarcodeToolStripMenuItem", "BarcodePrint"},
        New Object() {"BackupRestoreToolStripMenuItem", "frmBACKUP"}, New Object() {"ImportFromAnotherHisabDatabaseToolStripMenuItem", "frmImportAnotherByType"},
        New Object() {"ImportFromOldHISABToolStripMenuItem1", "frmImportOldHisab"}, New Object() {"ImportFromOldEBAToolStripMenuItem", "frmImportFromOldEBA"},
        New Object() {"ImportNewTransactionToolStripMenuItem", "frmImportNewTransaction"}, New Object() {"ExportToIQVIAToolStripMenuItem", "frmIQVIA"},
        New Object() {"ModifyReportFileToolStripMenuItem", Nothing}, New Object() {"DeleteCompanyToolStripMenuItem", "frmCOMPANY_DEL"},
        New Object() {"IncludeExistingCompanyToolStripMenuItem", Nothing}, New Object() {"ChangeEntryDateToolStripMenuItem", "frmSetDT"},
        New Object() {"ToolStripMenuSetPeriod", "frmPERIODx"}, New Object() {"CalculatorToolStripMenuItem", "oCalculator"},
        New Object() {"ViewOptionsToolStripMenuItem", "frmSystemDataView"},
        New Object() {"ToolStripMenuUpdateCatalog", "frmMSG:Catalog is already upgraded"},
        New Object() {"ToolStripMenuUpdateData", "frmMSG:This business database is already upgraded"},
        New Object() {"YearEndingToolStripMenuItem", "frmYearEnding"}, New Object() {"QueryAnaliserToolStripMenuItem", "QueryAnaliser"},
        New Object() {"RunProgrmsToolStripMenuItem", "frmRunPrograms"}, New Object() {"ConvertSalesOrderToSalesToolStripMenuItem", "frmSaleOrderList"},
        New Object() {"CreateEInvoiceJSONToolStripMenuItem", "FrmCreateJson"}}

    <Test, Order(1), TestCaseSource(NameOf(Items))>
    Public Sub MenuItemOpensItsWindow(name As String, expect As String)
        If name = "ToolStripMenuItemVersion" Then Assert.Ignore("VersionInformation reads Application.StartupPath\HisabGST.exe: the test runner's folder here")
        Dim failed = Run(name, expect)
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
        Assert.AreEqual(Co, SystemData.Company.Master.CurCode)
        If name <> "ToolStripMenuSetPeriod" Then Return
        Dim opt = TestMain.Options
        Assert.AreEqual({BusinessData.Options.Company.OpeningDt.AddMonths(1), BusinessData.Options.Company.ClosingDt}, {opt.MyFromDt, opt.MyToDt}) ' the working period set
        opt.SetMyPeriod(BusinessData.Options.Company.OpeningDt, BusinessData.Options.Company.ClosingDt)
    End Sub

    ' System > Set Period on a working period from 2030, OK as the window shows it: the period stays, not a century back.
    <Test, Order(1)>
    Public Sub SetPeriodKeepsAPeriodFrom2030()
        Dim opt = TestMain.Options, period = {New Date(2030, 4, 1), New Date(2031, 3, 31)}
        opt.SetMyPeriod(period(0), period(1))
        Dim mi = MenuItems(CType(Main.Controls("My_MenuStrip"), MenuStrip).Items).First(Function(i) i.Name = "ToolStripMenuSetPeriod")
        Dim failed = FormsTests.WithWatch(AddressOf mi.PerformClick, New HashSet(Of Form)({Main}),
            Function(f)
                If f.Name = "frmPERIODx" Then f.ClickLater("btnOK") : Return True
                Return False
            End Function)
        Dim chosen = {opt.MyFromDt, opt.MyToDt}
        opt.SetMyPeriod(BusinessData.Options.Company.OpeningDt, BusinessData.Options.Company.ClosingDt)
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
        Assert.AreEqual(period, chosen)
    End Sub

    <Test, Order(1)>
    Public Sub ViewToolbarShowsAndHidesTheToolbar()
        Dim bar = Main.Controls.OfType(Of ToolStrip).First(Function(t) t.Name = "ToolStrip")
        Assert.IsEmpty(Run("ToolbarToolStripMenuItem", Nothing))
        Assert.IsTrue(bar.Visible)
        Assert.IsEmpty(Run("ToolbarToolStripMenuItem", Nothing))
        Assert.IsFalse(bar.Visible)
    End Sub

    ' A master job to its end: List-tables > Customers (Alt+C), Add, a name and a PDF picked, Save (oAEM), and the customer
    ' is in acclist; then Edit and Save with no new pick: the document saved first stays.
    <Test, Order(1)>
    Public Sub CustomerAddedInTheCustomerWindowIsSavedToTheAccounts()
        Dim nm = "Menu Test Customer " & Now.Ticks, pdf = IO.Path.GetTempFileName(), docs As New List(Of String)
        IO.Directory.CreateDirectory(SystemData.Master.HisabHome & "Documents")
        Dim failed = Run("CustomersToolStripMenuItem", "frmCustomer", drive:=
            Sub(f)
                CType(f.Controls.Find("btnAdd", True)(0), Button).PerformClick()
                f.Controls.Find("txtNM", True)(0).Text = nm
                CType(f.GetType.GetProperty("OpenFileDialog1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), OpenFileDialog).FileName = pdf
                f.Controls.Find("txtSecurity", True)(0).Text = IO.Path.GetFileName(pdf) ' as btnOpenFile leaves a pick
                For Each b In {"Save", "Edit", "Save"}
                    CType(f.Controls.Find("btnEdit", True)(0), Button).PerformClick()
                    If b = "Save" Then docs.Add(CStr(DataMaster.oSQL.Run.GetValue("SELECT d.T7 FROM acclist a INNER JOIN accDetails d ON d.accID = a.hID WHERE a.nm = " & oLIB.Strings.ToSave(nm))))
                Next
            End Sub)
        For Each d In docs.Distinct() : IO.File.Delete(SystemData.Master.HisabHome & "Documents\" & d.Trim) : Next : IO.File.Delete(pdf) ' the runner's folder keeps no copy
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
        Dim dt = DataMaster.oSQL.openQuery("SELECT PrimaryLavelID, underGroupID FROM acclist WHERE nm = " & oLIB.Strings.ToSave(nm))
        Assert.AreEqual(1, dt.Rows.Count)
        Assert.AreEqual(35, CInt(dt.Rows(0)(0)))
        Assert.AreEqual(docs(0), docs(1))
    End Sub

    ' List-tables > Units > Compound: Add, a first unit picked, no second unit, Save: refused before the save, no error.
    <Test, Order(1)>
    Public Sub CompoundUnitWithNoSecondUnitIsRefusedAtSave()
        DataMaster.oSQL.Run.UpdateCommand("INSERT INTO Units (UnitName, UnitSymbol, UnitType, IsCompound) VALUES ('Box', 'BOX', 'Inventory', 0)")
        Dim failed = Run("CompoundInventoryUnitsToolStripMenuItem", "Units_Compound", yes:={"Second Unit Blank"}, drive:=
            Sub(f)
                CType(f.Controls.Find("btnAdd", True)(0), Button).PerformClick()
                CType(f.Controls.Find("cboFirstUnit", True)(0), ComboBox).SelectedIndex = 0
                f.Controls.Find("txtSymbol", True)(0).Text = "BOX of 10"
                CType(f.Controls.Find("btnEdit", True)(0), Button).PerformClick() ' Save
            End Sub)
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
    End Sub

    ' List-tables > Transporter: a transporter added, Edit, the account deleted meanwhile (another window), Save: the
    ' procedure's "Account not found" shows and the status bar does not call the edit saved.
    <Test, Order(1)>
    Public Sub TransporterSaveThatTheProcedureRefusesStaysInEdit()
        Dim nm = "Menu Test Transporter " & Now.Ticks, status = ""
        Dim failed = Run("TransporterToolStripMenu", "frmTransport", drive:=
            Sub(f)
                Dim btnEdit = CType(f.Controls.Find("btnEdit", True)(0), Button)
                CType(f.Controls.Find("btnAdd", True)(0), Button).PerformClick()
                f.Controls.Find("txtNM", True)(0).Text = nm
                btnEdit.PerformClick() : btnEdit.PerformClick() ' Save, Edit
                DataMaster.oSQL.Run.UpdateCommand("DELETE FROM acclist WHERE nm = " & oLIB.Strings.ToSave(nm))
                btnEdit.PerformClick() ' Save
                status = CObj(f.GetType.GetProperty("oAEM1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)).StatusBarText
            End Sub)
        Assert.AreEqual(1, failed.Count, String.Join(vbLf, failed))
        StringAssert.EndsWith("Account not found", failed(0))
        Assert.AreNotEqual("Edited data saved successfully", status)
    End Sub

    ' List-tables > Contact List, Student and Transporter: Add, a name, the state cleared (as Delete clears it), Save: the
    ' error shows and the status bar does not call the entry saved.
    <Test, Order(1)>
    <TestCase("ContactListToolStripMenuItem", "frmContacts")>
    <TestCase("StudentToolStripMenuItem", "frmStudent")>
    <TestCase("TransporterToolStripMenu", "frmTransport")>
    Public Sub SaveWithNoStateStaysInAdd(item As String, form As String)
        Dim status = ""
        Dim failed = Run(item, form, drive:=
            Sub(f)
                CType(f.Controls.Find("btnAdd", True)(0), Button).PerformClick()
                f.Controls.Find("txtNM", True)(0).Text = "Menu Test No State"
                CType(f.Controls.Find("cboState", True)(0), Controls.CboBox).SelectedIndex = -1 ' as its Delete key clears it
                CType(f.Controls.Find("btnEdit", True)(0), Button).PerformClick() ' Save
                status = CObj(f.GetType.GetProperty("oAEM1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)).StatusBarText
            End Sub)
        Assert.AreEqual(1, failed.Count, String.Join(vbLf, failed))
        Assert.AreNotEqual("Added data saved successfully", status)
    End Sub

    ' List-tables > Contact List and Task Manager: a record added, Edit, the record deleted meanwhile (another window),
    ' Save: the procedure's "Record not found" shows and the status bar does not call the edit saved.
    <Test, Order(1)>
    <TestCase("ContactListToolStripMenuItem", "frmContacts", "txtNM", "Contacts")>
    <TestCase("TaskManagerToolStripMenuItem", "frmTaskSchedule", "TxtTaskName", "Tasks")>
    Public Sub EditThatTheProcedureRefusesStaysInEdit(item As String, form As String, box As String, table As String)
        DataMaster.oSQL.Run.UpdateCommand("INSERT INTO Contacts (nm, StateCode) VALUES ('Menu Test Contact', 19); INSERT INTO acclist (nm, underGroupID, PrimaryLavelID) VALUES ('Menu Test Staff', 40, 40)")
        Dim status = ""
        Dim failed = Run(item, form, drive:=
            Sub(f)
                Dim btnEdit = CType(f.Controls.Find("btnEdit", True)(0), Button)
                CType(f.Controls.Find("btnAdd", True)(0), Button).PerformClick()
                f.Controls.Find(box, True)(0).Text = "Menu Test Record"
                For Each c In {"CboContact", "cboAssignedBy", "cboAssignedTo"}.SelectMany(Function(n) f.Controls.Find(n, True))
                    CType(c, ComboBox).SelectedIndex = 0
                Next
                btnEdit.PerformClick() : btnEdit.PerformClick() ' Save, Edit
                DataMaster.oSQL.Run.UpdateCommand("DELETE FROM " & table & " WHERE hID = (SELECT MAX(hID) FROM " & table & ")")
                btnEdit.PerformClick() ' Save
                status = CObj(f.GetType.GetProperty("oAEM1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)).StatusBarText
            End Sub)
        Assert.AreEqual(1, failed.Count, String.Join(vbLf, failed))
        StringAssert.EndsWith("Record not found", failed(0))
        Assert.AreNotEqual("Edited data saved successfully", status)
    End Sub

    ' List-tables > GST Information: saved first with no GSTIN, then opened again, the GSTIN typed and saved: it is stored.
    <Test, Order(1)>
    Public Sub GstInformationSavedFirstWithNoGstinTakesItLater()
        For Each gstin In {"", "19AAACM1234F1Z2"}
            Dim failed = Run("GSTInformationToolStripMenuItem", "frmGstInfo", drive:=
                Sub(f)
                    f.Controls.Find("TxtGstNo", True)(0).Text = gstin
                    f.Controls.Find("TxtTradeName", True)(0).Text = "Menu Test Traders"
                    CType(f.Controls.Find("btnSave", True)(0), Button).PerformClick()
                End Sub)
            Assert.AreEqual(1, failed.Count, String.Join(vbLf, failed))
            StringAssert.EndsWith("Data Saved", failed(0))
        Next
        Assert.AreEqual("19AAACM1234F1Z2", DataMaster.oSQL.Run.GetValue("SELECT Gstin FROM GSTinfo"))
    End Sub

    ' List-tables > Accounts Heads (hidden, run by its Click): Add, a ledger under Sundry Debtors with its GSTN typed in
    ' small letters, Save, and the GSTN is in acclist in capitals.
    <Test, Order(1)>
    Public Sub AccountHeadAddedKeepsItsGstnInCapitals()
        Dim failed = Run("AccountHeadsToolStripMenuItem", "frmHeadList", drive:=
            Sub(f)
                CType(f.Controls.Find("btnAdd", True)(0), Button).PerformClick()
                f.Controls.Find("txtNM", True)(0).Text = "Sea Traders"
                f.Controls.Find("txtGSTN", True)(0).Text = "19aabcs1234a1z5"
                CType(f.Controls.Find("cboUnderGroup", True)(0), ComboBox).SelectedValue = 26
                CType(f.Controls.Find("cboIs_ledger", True)(0), ComboBox).SelectedIndex = 0
                CType(f.Controls.Find("btnEdit", True)(0), Button).PerformClick() ' Save
            End Sub)
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
        Assert.AreEqual("19AABCS1234A1Z5", DataMaster.oSQL.Run.GetValue("SELECT RTRIM(GSTN) FROM acclist WHERE nm = 'Sea Traders'"))
    End Sub

    ' Utility > Backup/Restore: Backup, a row deleted after it, then the backup picked and Restore (Yes) brings it back.
    <Test, Order(1)>
    Public Sub BackupThenRestoreInTheBackupWindowBringsTheDataBack()
        Dim count = Function() CInt(DataMaster.oSQL.openQuery("SELECT COUNT(*) FROM acclist").Rows(0)(0)), n = count()
        Dim failed = Run("BackupRestoreToolStripMenuItem", "frmBACKUP", yes:={"completed the server Database backup"}, drive:=
            Sub(f) CType(f.Controls.Find("btnBackup", True)(0), Button).PerformClick())
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
        Assert.AreEqual(1, IO.Directory.GetFiles(oLIB.AddBs(SystemData.Master.RootDataPath & "BACKUP\" & Co), "*.bak").Length)
        DataMaster.oSQL.Run.UpdateCommand("DELETE FROM acclist WHERE hID = (SELECT MAX(hID) FROM acclist)")
        Assert.AreEqual(n - 1, count())
        failed = Run("BackupRestoreToolStripMenuItem", "frmBACKUP", yes:={"Restore data from the backup", "completed the server Database restore"}, drive:=
            Sub(f)
                CType(f.Controls.Find("lstViewCO1", True)(0), ListView).Items(0).Selected = True
                CType(f.Controls.Find("btnRestore", True)(0), Button).PerformClick()
            End Sub)
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
        Assert.AreEqual(n, count())
        Assert.AreEqual(Co, SystemData.Company.Master.CurCode)
    End Sub

    ' Utility > Delete Company: a second, closed company picked, Del, Yes: its catalog and row are gone, and Sub Main's
    ' AfterCompanyDeleted handler (oCoDelete.DelBaks) has run.
    <Test, Order(1)>
    Public Sub DeleteCompanyRemovesThePickedCompany()
        Dim co2 = SystemData.Company.Master.CreateNewCompanyThermo("Menu Test Removed", New Date(2024, 4, 1)), db = SystemData.Company.Server.GetDatabaseNameByCode(co2), deleted = ""
        Assert.IsTrue(DataMaster.oSQL.IsDatabaseExist5(db))
        Dim h As SystemEvents.AfterCompanyDeletedEventHandler = Sub(c) deleted = c
        AddHandler SystemEvents.AfterCompanyDeleted, AddressOf HisabGST.oCoDelete.DelBaks
        AddHandler SystemEvents.AfterCompanyDeleted, h
        Dim failed = Run("DeleteCompanyToolStripMenuItem", "frmCOMPANY_DEL", yes:={"Do you want to remove", "Company delete successfully"}, drive:=
            Sub(f)
                CType(f.Controls.Find("lstViewCO1", True)(0), ListView).Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text.Trim = co2).Selected = True
                GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.Controls.Find("lstViewCO1", True)(0), {New KeyEventArgs(Keys.Delete)}) ' Del: OK (btnOK1) is hidden
            End Sub)
        RemoveHandler SystemEvents.AfterCompanyDeleted, AddressOf HisabGST.oCoDelete.DelBaks
        RemoveHandler SystemEvents.AfterCompanyDeleted, h
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
        Assert.AreEqual(co2, deleted)
        Assert.IsFalse(DataMaster.oSQL.IsDatabaseExist5(db))
        Assert.AreEqual(0, DataMaster.oSQL.openQuery("SELECT co_code FROM company WHERE co_code = " & oLIB.Strings.ToSave(co2), eConnString.Company).Rows.Count)
    End Sub

    ' System > Create New Company, Create and Yes with the X input focus put on the create-company window (xdotool
    ' windowfocus, a window manager): the progress window ends, the success box and General Options follow (Sub Main's
    ' AfterCreateCompany handler); the new company is deleted after.
    <Test, Order(1)>
    Public Sub CreateNewCompanyWithTheFocusOnItsWindowEndsItsProgressWindow()
        Const H = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static
        Dim x11 = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUIX11"), hwnd = x11.Assembly.GetType("System.Windows.Forms.Hwnd").GetMethod("ObjectFromHandle")
        AddHandler SystemEvents.AfterCreateCompany, AddressOf HisabGST.LocalUsrRole.CompanyOptionOpen
        Dim failed = Run("CreateNewCompanyToolStripMenuItem", "frmCREATECO", yes:={"Want to create", "Successfully created"}, drive:=
            Sub(f)
                Dim w = hwnd.Invoke(Nothing, {f.Handle})
                x11.GetMethod("XSetInputFocus", H).Invoke(Nothing, {x11.GetField("DisplayHandle", H).GetValue(Nothing), w.GetType.GetProperty("WholeWindow").GetValue(w), 2, IntPtr.Zero})
                f.ClickLater("btnAdd")
            End Sub)
        RemoveHandler SystemEvents.AfterCreateCompany, AddressOf HisabGST.LocalUsrRole.CompanyOptionOpen
        Dim co2 = SystemData.Company.Master.CurCode
        If co2 <> Co Then TestCompany.Delete(co2) : TestCompany.OpenAgain(Co)
        Assert.AreEqual(1, failed.Count, String.Join(vbLf, failed))
        StringAssert.StartsWith("window frmGeneralOptions", failed(0))
        Assert.AreNotEqual(Co, co2)
    End Sub

    <Test, Ignore("Utility > Calculator (System) starts the system's calc program (Process.Start)")>
    Public Sub CalculatorSystemStartsCalc()
    End Sub

    <Test, Order(2)>
    Public Sub CloseCompanyThenExitAsksAndClosesTheWindow()
        Assert.IsEmpty(Run("CloseCompanyToolStripMenuItem", Nothing))
        Assert.AreEqual("", SystemData.Company.Master.CurCode)
        Dim failed = Run("ExitToolStripMenuItem", "frmQUIT")
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
        Assert.IsFalse(SystemData.Master.IsMdiParentSHOWN)
        Assert.IsTrue(Main.IsDisposed)
    End Sub

End Class
