Imports NUnit.Framework
Imports HisabSys
Imports HisabSys.DataMaster

''' <summary>Jobs whose own T-SQL the SQL Server stand-in must run as SQL Server does (x + CASE ... END, UPDATE ... SET
''' db.dbo.T.col = ... FROM, UPDATE ... FROM ... JOIN (subquery) ON, COL_LENGTH, a view's spaced column names), run as a
''' user runs them in a company open with an item bought and sold; last year's company holds the same item under
''' another id.</summary>
<TestFixture>
Public Class SqlTests
    Private Shared Co, Last As String, Item As Object, Ref As String

    <OneTimeSetUp>
    Public Sub OpenCompanies()
        DbTests.UseCatalog("hisab")
        Assert.IsTrue(SystemData.Master.IsValidCompanyTableSure)
        Last = SystemData.Company.Master.CreateNewCompanyThermo("Last Year Traders", New Date(2023, 4, 1))
        DbTests.UseCatalog("hisab" & Last)
        oSQL.Run.NonQuery("INSERT INTO items (nm) VALUES ('Old Filler')")
        Dim old = Bought("Test Soap", 10D)
        Co = TestMain.Open("Sql Test Traders")
        TestMain.LogIn()
        EntryTests.Main = New HisabGST.aMDIParent_SQL ' the main window whose menu handlers EntryTests.Menu runs
        Item = Bought("Test Soap", 10D)
        Assert.AreNotEqual(old, Item)
        DbTests.Line(DbTests.Voucher("usp_AddPurchaseSale", "Sales", 29, 27, 336D, 0), Item, 4D, 84D, 0, Ref) ' cash sale
    End Sub

    ''' <summary>An item made and bought for cash (Ref its batch); its id.</summary>
    Private Shared Function Bought(name As String, qty As Decimal) As Object
        oSQL.Run.NonQuery("INSERT INTO items (nm) VALUES ('" & name & "')")
        Dim id = oSQL.Run.GetValue("SELECT hID FROM items WHERE nm = '" & name & "'")
        Ref = Guid.NewGuid.ToString
        DbTests.Line(DbTests.Voucher("usp_AddPurchaseSale", "Purchase", 30, 27, qty * 60D, 1), id, qty, 60D, 1, Ref)
        Return id
    End Function

    <OneTimeTearDown>
    Public Sub DeleteCompanies()
        TestMain.Close(Co, EntryTests.Main) : Co = Nothing
        TestCompany.Delete(Last) : Last = Nothing
    End Sub

    ' Utility > Update Database, Mismatch Table: each table's script is read from the catalog views with
    ' x + CASE ... END; a column added to the company's ListGroup is its one mismatch against the catalog hisab. Then Modify
    ' Table(s) Structure drops the company's stored procedures and makes them again from the catalog's text (syscomments,
    ' ordered by its procedure number). The form is built as Catalog.ModifyStructure builds it: that menu refuses a
    ' server's database, as the tests' tcpip.txt names one.
    <Test>
    Public Sub TableCompareListsTheChangedTable()
        oSQL.Run.NonQuery("ALTER TABLE ListGroup ADD Remark nvarchar(20)")
        Dim reports As New List(Of String), mismatched As New List(Of String), own As New HashSet(Of Form), procs = "SELECT COUNT(*) FROM sys.objects WHERE type = 'P'"
        Dim failed = FormsTests.WithWatch(
            Sub()
                Using f As New frmTableCompare With {.cSourceDb = "hisab", .cTargetDb = "hisab" & Co}
                    own.Add(f)
                    f.Show()
                    GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(EntryTests.Ctl(Of Control)(f, "lblMismatchTable"), {EventArgs.Empty})
                    mismatched.AddRange(EntryTests.Ctl(Of ListBox)(f, "ListBox5").Items.Cast(Of Object).Select(Function(i) i.ToString))
                    EntryTests.Ctl(Of Button)(f, "btnModiTableStruct").PerformClick() ' its work runs on a thread of its own and ends in its report
                    Dim clock = Stopwatch.StartNew()
                    Do While reports.Count < 2 AndAlso clock.Elapsed.TotalSeconds < 120 : Application.DoEvents() : Loop
                End Using
            End Sub, own,
            Function(w)
                If w.GetType.Name <> "frmActionReport" Then Return False
                reports.Add(Shows(w))
                w.Later(New MethodInvoker(AddressOf w.Close))
                Return True
            End Function)
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
        CollectionAssert.AreEqual({"ListGroup"}, mismatched, reports(0))
        StringAssert.Contains("Mismatched tables : 1", reports(0))
        StringAssert.Contains("Mis-match due to extra field(s) in target table.", reports(0))
        StringAssert.Contains("usp_AddPurchaseSale : Creating ... : OK", reports(1))
        Assert.AreEqual(oSQL.Run.GetValue(procs.Replace("sys.", "hisab.sys.")), oSQL.Run.GetValue(procs), reports(1))
    End Sub

    ' The same window, its target typed: neither the catalog hisab nor the source itself in other letters is taken as the
    ' target (Modify Table(s) Structure would drop their views and procedures), also after a company's name was there.
    <Test>
    Public Sub TableCompareTakesNeitherTheCatalogNorTheSourceAsTarget()
        Dim own As New HashSet(Of Form), targets As New List(Of String)
        Dim failed = FormsTests.WithWatch(
            Sub()
                Using f As New frmTableCompare With {.cSourceDb = "hisab" & Co, .cTargetDb = "hisab" & Last}
                    own.Add(f)
                    f.Show()
                    For Each typed In {"hisab", "HISAB" & Co}
                        EntryTests.Type(f, "txtTargetDb", "hisab" & Last)
                        EntryTests.Type(f, "txtTargetDb", typed)
                        targets.Add(f.cTargetDb)
                    Next
                End Using
            End Sub, own, Nothing)
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
        Assert.AreEqual({"", ""}, targets)
    End Sub

    ' System > Previous Company: last year's code saved, then the take-over (4th Last Year Company, code 080):
    ' last year's item lines are copied into the combined database hisab080 with their item ids matched by name to
    ' this year's (UPDATE db.dbo.T SET db.dbo.T.col = ... FROM).
    <Test>
    Public Sub PreviousCompanyTakeOverMatchesTheItemIds()
        Try
            EntryTests.Menu("mnuPreviousCompany_Click", New Dictionary(Of String, Action(Of Form)) From {
                {"frmPreviousCompany", Sub(f)
                                           EntryTests.Click(f, "btnEdit")
                                           EntryTests.Type(f, "txtYear1", Last)
                                           EntryTests.Click(f, "btnEdit") ' Save
                                           GetType(Control).GetMethod("OnMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(EntryTests.Ctl(Of Control)(f, "Label3"), {New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)})
                                       End Sub},
                {"Form", Sub(f) ' the InputBox of the combined database's code: OK to 080
                             f.AcceptButton.PerformClick()
                             f.Hide()
                         End Sub}})
            Assert.AreEqual({"New database created successfully. Now import records.", "Records taken from last year successfully", "ID matched completed"}, EntryTests.Said)
            ' the saved code links last year's company: its purchase is read through the link the options make
            Dim linked As Object = Nothing
            EntryTests.Run(Sub() linked = oSQL.Run.GetValue("SELECT COUNT(*) FROM CurrentItemTran WHERE dr_side = 1", TestMain.Options().ConnPreviousYear), New Dictionary(Of String, Action(Of Form)))
            Assert.AreEqual(1, linked, String.Join(vbLf, EntryTests.Said))
            Assert.AreEqual(Item, oSQL.Run.GetValue("SELECT ItemID FROM hisab080.dbo.CurrentItemTran WHERE dr_side = 1"))
        Finally
            oSQL.Run.NonQuery("DROP DATABASE hisab080")
        End Try
    End Sub

    ' Utility > Run Programs, Very & Rectify Data: it ends "Completed Successfully" with no error; the lines of
    ' an item and batch that came back damaged on a sales return are made invalid (UPDATE ... FROM ... JOIN (subquery)
    ' ON), others are left valid; COL_LENGTH finds no CompanyGUID column to drop.
    <Test>
    Public Sub RunProgramsVerifyAndRectifyCompletes()
        Dim ret = DbTests.Voucher("usp_AddPurchaseSale", "SalesReturn", 29, 27, 100D, 1), back = Guid.NewGuid.ToString
        DbTests.Line(ret, Item, 1D, 100D, 1, back)
        oSQL.Run.NonQuery("UPDATE ItemTran SET remarks = 'Damage' WHERE referance = '" & back & "'")
        EntryTests.Menu("ToolStripMenuItem2_Click", New Dictionary(Of String, Action(Of Form)) From {
            {"frmRunPrograms", Sub(f)
                                   EntryTests.Ctl(Of ListBox)(f, "ListBox1").SelectedIndex = 0
                                   EntryTests.Click(f, "btnRun")
                               End Sub}})
        Assert.AreEqual({"Completed Successfully"}, EntryTests.Said)
        Assert.AreEqual(0, oSQL.Run.GetValue("SELECT COUNT(*) FROM ItemTran WHERE referance = '" & back & "' AND isvalid = 1"))
        Assert.AreEqual(2, oSQL.Run.GetValue("SELECT COUNT(*) FROM ItemTran WHERE referance = '" & Ref & "' AND isvalid = 1"))
    End Sub

    ' Inventory Wise Profit: the grid shows the view InventoryProfit's columns by their names, spaces and all;
    ' the sale's Profit Percent keeps its fraction (96 * 100 / 336 of decimal amounts: 28.57, not 28).
    <Test>
    Public Sub InventoryProfitGridShowsTheViewsColumnNames()
        Dim columns As String = Nothing, percent As Object = Nothing
        EntryTests.Menu("InventoryWiseProfitToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
            {"frmInventoryProfit", Sub(f)
                                       Dim g = EntryTests.Ctl(Of Control)(f, "GridControl1").Controls.OfType(Of DataGridView).Single
                                       columns = String.Join("|", g.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText))
                                       percent = g.Rows(0).Cells(9).Value
                                   End Sub}})
        Assert.AreEqual("Date|Bill No|Party|Item Name|Batch|Qty|Sale Value|Purchase Value|Profit|Profit Percent", columns)
        Assert.AreEqual(28.57D, Math.Round(CDec(percent), 2))
    End Sub

    ' A picture removed from a row of the catalog (Images.Remove with the catalog's connection): the catalog's row loses it,
    ' the same row in the open company keeps its own.
    <Test>
    Public Sub ImageRemovedFromTheCatalogStaysInTheCompany()
        Dim make = "CREATE TABLE PicNote (id int, pic image); INSERT INTO PicNote VALUES (1, 0x0102)"
        oSQL.Run.NonQuery(make) : oSQL.Run.NonQuery(make, DbTests.Cs("hisab"))
        Try
            Assert.AreEqual(1, oSQL.Images.Remove("PicNote", "pic", "id = 1", eConnString.BussinessCatalog))
            Assert.AreEqual(0, oSQL.Run.GetValue("SELECT COUNT(pic) FROM PicNote", DbTests.Cs("hisab")))
            Assert.AreEqual(1, oSQL.Run.GetValue("SELECT COUNT(pic) FROM PicNote"))
        Finally
            oSQL.Run.NonQuery("DROP TABLE PicNote") : oSQL.Run.NonQuery("DROP TABLE PicNote", DbTests.Cs("hisab"))
        End Try
    End Sub

    ' Modify Structure's primary key of a table (Definitions.PK), for a key of two columns: one list of both, closed once.
    <Test>
    Public Sub PrimaryKeyScriptListsBothKeyColumns()
        oSQL.Run.NonQuery("CREATE TABLE PairKey (a int NOT NULL, b int NOT NULL, CONSTRAINT PK_PairKey PRIMARY KEY (a, b))")
        Try
            StringAssert.EndsWith("([a], [b])", oSQL.DDL.MetaData.Definitions.PK("PairKey", "hisab" & Co).Trim)
        Finally
            oSQL.Run.NonQuery("DROP TABLE PairKey")
        End Try
    End Sub

    ' The maintenance's script of all objects, for a table that only last year's company has: its part, run, makes the
    ' table in this company with its row.
    <Test>
    Public Sub ObjectScriptCopiesATableAbsentInTheTarget()
        oSQL.Run.NonQuery("CREATE TABLE CopyNote (nm nvarchar(20)); INSERT INTO CopyNote VALUES ('kept')", DbTests.Cs("hisab" & Last))
        Try
            Dim script = oSQL.DDL.MetaData.ScriptCopyTableFromDb1ToDb2("CopyNote", "hisab" & Last, "hisab" & Co, False)
            StringAssert.StartsWith("SELECT * INTO", script.Trim)
            oSQL.Run.NonQuery(script)
            Assert.AreEqual("kept", oSQL.Run.GetValue("SELECT nm FROM CopyNote"))
        Finally
            oSQL.Run.NonQuery("DROP TABLE CopyNote", DbTests.Cs("hisab" & Last))
            If oSQL.IsTableExist5("CopyNote", DbTests.Cs("hisab" & Co)) Then oSQL.Run.NonQuery("DROP TABLE CopyNote")
        End Try
    End Sub

    ' The same script for a table whose primary key has two columns: run, it gives the copy a key of both.
    <Test>
    Public Sub ObjectScriptKeysTheCopyOnBothKeyColumns()
        oSQL.Run.NonQuery("CREATE TABLE CopyKey (a int NOT NULL, b int NOT NULL, CONSTRAINT PK_CopyKey PRIMARY KEY (a, b))", DbTests.Cs("hisab" & Last))
        Try
            oSQL.Run.NonQuery(oSQL.DDL.MetaData.ScriptCopyTableFromDb1ToDb2("CopyKey", "hisab" & Last, "hisab" & Co, False))
            StringAssert.EndsWith("([a], [b])", oSQL.DDL.MetaData.Definitions.PK("CopyKey", "hisab" & Co).Trim)
        Finally
            oSQL.Run.NonQuery("DROP TABLE CopyKey", DbTests.Cs("hisab" & Last))
            If oSQL.IsTableExist5("CopyKey", DbTests.Cs("hisab" & Co)) Then oSQL.Run.NonQuery("DROP TABLE CopyKey")
        End Try
    End Sub

    ''' <summary>The power-user console's maintenance window (frmSqlServerMaintain, as its first link opens it) with the
    ''' source and target typed, worked by work; its message boxes answered as EntryTests.Run answers them.</summary>
    Private Shared Sub Maintain(source As String, target As String, work As Action(Of Form))
        EntryTests.Run(Sub()
                           Using f = CType(Activator.CreateInstance(GetType(oSQL).Assembly.GetType("HisabSys.frmSqlServerMaintain"), True), Form)
                               f.ShowDialog()
                           End Using
                       End Sub, New Dictionary(Of String, Action(Of Form)) From {
                       {"frmSqlServerMaintain", Sub(f)
                                                    EntryTests.Type(f, "txtSourceDb", source)
                                                    EntryTests.Type(f, "txtTargetDb", target)
                                                    work(f)
                                                End Sub}})
    End Sub

    ' Report Extras in Target, where the source has more tables than the target: the one table only the target has is
    ' listed and counted, the source's own are not.
    <Test>
    Public Sub MaintenanceReportsTheTargetsExtraTable()
        Dim extras As String() = Nothing, label = ""
        oSQL.Run.NonQuery("CREATE TABLE SrcOnlyA (id int); CREATE TABLE SrcOnlyB (id int)")
        oSQL.Run.NonQuery("CREATE TABLE TgtOnly (id int)", DbTests.Cs("hisab" & Last))
        Try
            Maintain("hisab" & Co, "hisab" & Last, Sub(f)
                                                        EntryTests.Click(f, "btnReportExtrasTarget")
                                                        extras = EntryTests.Ctl(Of ListBox)(f, "ListBox5").Items.Cast(Of Object).Select(Function(i) i.ToString).ToArray
                                                        label = EntryTests.Ctl(Of Control)(f, "Label29").Text
                                                    End Sub)
            Assert.AreEqual({"TgtOnly"}, extras)
            Assert.AreEqual("Extras In Target: 1", label)
        Finally
            oSQL.Run.NonQuery("DROP TABLE SrcOnlyA; DROP TABLE SrcOnlyB")
            oSQL.Run.NonQuery("DROP TABLE TgtOnly", DbTests.Cs("hisab" & Last))
        End Try
    End Sub

    ' Copy All from last year's company into a new, empty database: its tables are copied (none shares a name to drop).
    <Test>
    Public Sub MaintenanceCopiesAllIntoANewDatabase()
        Dim log = ""
        oSQL.Run.NonQuery("CREATE DATABASE hisab081", DbTests.Cs("master"))
        Try
            Maintain("hisab" & Last, "hisab081", Sub(f)
                                                      EntryTests.Click(f, "btnCopyAll")
                                                      log = EntryTests.Ctl(Of Control)(f, "txtOperation").Text
                                                  End Sub)
            StringAssert.Contains("Copied table: items From hisab" & Last & " To hisab081", log)
            Assert.AreEqual("Old Filler", oSQL.Run.GetValue("SELECT TOP 1 nm FROM items ORDER BY hID", DbTests.Cs("hisab081")))
        Finally
            oSQL.Run.NonQuery("DROP DATABASE hisab081", DbTests.Cs("master"))
        End Try
    End Sub
End Class
