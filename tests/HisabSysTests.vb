Imports NUnit.Framework
Imports HisabSys

<TestFixture>
Public Class HisabSysTests

    <Test>
    Public Sub AmountInWordsUsesIndianGroupingAndPaisa()
        Assert.AreEqual("Rupees Twelve Lakh Thirty Four Thousand Five Hundreds Sixty Seven and Twenty Five Paisa Only", oLIB.N2W(1234567.25))
    End Sub

    ' An amount box (TxtBoxNum) with nothing selected: Ctrl+C takes the key and copies nothing, without an error.
    <Test>
    Public Sub NumberBoxCtrlCWithNothingSelectedIsTakenQuietly()
        Using t As New HisabSys.Controls.TxtBoxNum
            Dim cmdKey = GetType(HisabSys.Controls.TxtBoxNum).GetMethod("ProcessCmdKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Assert.IsTrue(CBool(cmdKey.Invoke(t, {New Message(), Keys.C Or Keys.Control})))
        End Using
    End Sub

    ' A VFP-like amount box (as on the service and consumption screens) shows 123.45; with the caret after the 1 the user
    ' types 7: the integer part restarts at the caret, so the box reads 17.45.
    <Test>
    Public Sub VfpLikeNumberBoxTypesTheDigitAtTheCaret()
        Using f As New Form, t As New HisabSys.Controls.TxtBoxNum With {.VfpLike = True}
            f.Controls.Add(t) : f.Show()
            t.EntryNumber.DecimalLength = 2
            t.Text = "123.45" : t.Focus() : t.Select(1, 0)
            Dim wndProc = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            wndProc.Invoke(t, {Message.Create(t.Handle, &H102, CType(AscW("7"c), IntPtr), IntPtr.Zero)})
            Assert.AreEqual("17.45", t.Text)
        End Using
    End Sub

    ' A date box with a four-digit year: the user types 29 02 1996 digit by digit, and the box keeps 29 February, not 28.
    <Test>
    Public Sub DateBoxKeepsTheLeapDayTypedDigitByDigit()
        Using f As New Form, t As New HisabSys.Controls.TxtBoxDt With {.CenturyBySystem = False, .CenturyOn = True}
            f.Controls.Add(t) : f.Show()
            t.Focus() : t.Select(0, 0)
            Dim wndProc = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            For Each c In "29021996"
                wndProc.Invoke(t, {Message.Create(t.Handle, &H102, CType(AscW(c), IntPtr), IntPtr.Zero)})
            Next
            Assert.AreEqual("29/02/1996", t.Text)
        End Using
    End Sub

    <Test>
    Public Sub CboSpSelectsAnItemBeforeItsListFirstOpens()
        Using cbo As New HisabSys.Controls.CboSp
            cbo.Items.Add("Cash")
            cbo.Items.Add("Bank")
            cbo.SelectedIndex = 1
            Assert.AreEqual("Bank", cbo.Text)
        End Using
    End Sub

    <Test>
    Public Sub CboSpBoundToADataSourceOpensItsList()
        ' Left undisposed: under Mono a disposed popup that was once shown breaks later modal windows.
        Dim cbo As New HisabSys.Controls.CboSp
        cbo.DataSource = New List(Of String) From {"Cash", "Bank"}
        cbo.IsDroppedDown = True
        cbo.IsDroppedDown = False
        Assert.AreEqual("Cash", cbo.Text)
    End Sub

    ' A child list's binding source set on its parent's (the parent on a DataSet's first table, the child on their
    ' relation, as a parent-child pair is bound): its table is the child table.
    <Test>
    Public Sub ChildBindingSourceGivesTheChildTable()
        Dim ds As New DataSet
        ds.Tables.Add("Bills").Columns.Add("hID", GetType(Integer))
        ds.Tables.Add("Lines").Columns.Add("BillID", GetType(Integer))
        ds.Relations.Add("BillLines", ds.Tables(0).Columns(0), ds.Tables(1).Columns(0))
        Dim parent As New BindingSource(ds, "Bills")
        Assert.AreSame(ds.Tables(1), DataMaster.CommonAll.GetDataTableFromBs(New BindingSource(parent, "BillLines")))
    End Sub

    ' A list (CboBox, Cbo) showing Cash, below Cash Book and Bank, put into Edit: it still shows Cash.
    <Test>
    Public Sub ListKeepsItsItemOnEdit()
        For Each c As ComboBox In {New HisabSys.Controls.CboBox, New HisabSys.Controls.Cbo With {.DropDownStyle = ComboBoxStyle.DropDownList}}
            Using f As New Form
                f.Controls.Add(c) : f.Show() ' the list goes with its form: under Mono a shown CboBox disposed before its form ended the run
                c.Items.AddRange({"Cash Book", "Bank", "Cash"}) : c.SelectedIndex = 2
                CType(c, IAEMSupport).setMode(True, False)
                Assert.AreEqual("Cash", c.Text, c.GetType.Name)
            End Using
        Next
    End Sub

    ' A blinking label set to red after its blinking is on (as the wait window's "Wait ....") shows red again
    ' after a dim and a restore, not the colour the label was made with.
    <Test>
    Public Sub BlinkingLabelComesBackInItsOwnColour()
        Using l As New HisabSys.Controls.LabelSp
            l.Blinking.BlinkingOn = True
            l.ForeColor = Color.Red
            Dim tick = GetType(HisabSys.Controls.LabelSp).GetMethod("Timer1_Tick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            tick.Invoke(l, {l, EventArgs.Empty}) : tick.Invoke(l, {l, EventArgs.Empty})
            Assert.AreEqual(Color.Red, l.ForeColor)
        End Using
    End Sub

    ' A progress task (as Table Compare's Modify Table(s) Structure runs one) that fails: its finish is reported once,
    ' with the error, and no second report without one follows.
    <Test>
    Public Sub ProgressThreadReportsAFailedTaskOnceWithItsError()
        Using f As New Form, p As New ProgressThread
            f.Controls.Add(p) : f.Show()
            Dim finished As New List(Of Exception), done = False
            AddHandler p.TaskManaged, Sub(s, e) Throw New InvalidOperationException("The task failed.")
            AddHandler p.TaskFinish, Sub(s, e) finished.Add(e.Error)
            AddHandler p.TaskFinishAfter, Sub(s, e) done = True
            p.Start()
            Dim clock = Stopwatch.StartNew()
            Do Until (done AndAlso f.Enabled) OrElse clock.Elapsed.TotalSeconds > 30 : Application.DoEvents() : Loop
            Assert.IsTrue(done)
            Assert.AreEqual({"The task failed."}, finished.Select(Function(x) If(x Is Nothing, "no error", x.Message)).ToArray)
        End Using
    End Sub

    ' A grid with its middle column hidden, exported to Excel: the sheet gets the shown columns' headers and the row's
    ' values under them.
    <Test>
    Public Sub GridWithAHiddenColumnExportsItsRowsToExcel()
        Using g As New HisabSys.Controls.DataGridView With {.AllowUserToAddRows = False}
            g.Columns.Add("Item", "Item") : g.Columns.Add("Code", "Code") : g.Columns.Add("Qty", "Qty")
            g.Rows.Add("Widget A", "W1", "4")
            g.Columns("Code").Visible = False
            MyExcel.AfterExportJob = MyExcel.eFinishedJob.None ' nothing here opens the file made
            MyExcel.Exports.Excel("Stock", "GridStock", g)
            Dim file = SystemData.Master.ExportsPath & "GridStock.xlsx"
            Try
                Assert.AreEqual({"Item" & vbTab & "Qty", "Widget A" & vbTab & "4"}, IO.File.ReadAllLines(file))
            Finally
                IO.File.Delete(file)
            End Try
        End Using
    End Sub

    ' A report table (WinTable, as a bill's export builds it) exported to a new Excel file with the message after: the
    ' message names the file made.
    <Test>
    Public Sub WinTableExportToANewFileShowsItsMessage()
        Dim file = SystemData.Master.ExportsPath & "WinTableStock.xlsx", said As New List(Of String)
        IO.File.Delete(file)
        Dim t As New Reports.WinTable(Nothing, 0, Reports.WinTable.eWaitWindType.None)
        t.ToTable("Stock at close")
        Dim rows = GetType(Reports.WinTable).GetField("pdDocuTable", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(t)
        Dim export = GetType(MyExcel).GetMethod("ExportForWinTable", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Try
            Dim failed = FormsTests.WithWatch(Sub() export.Invoke(New MyExcel, {"Stock", "WinTableStock", rows, New List(Of Reports.tDocuTbl), t, False, eExport.Excel2007, MyExcel.eFinishedJob.ShowMessage, False, 0}), Nothing,
                                              Function(f)
                                                  If BoxText(f) Is Nothing Then Return False
                                                  said.Add(BoxText(f)) : f.Later(New MethodInvoker(AddressOf f.Close))
                                                  Return True
                                              End Function)
            Assert.IsEmpty(failed, String.Join(vbLf, failed))
            Assert.AreEqual(1, said.Count)
            StringAssert.StartsWith("Successfully exported to the file", said(0))
            StringAssert.EndsWith("WinTableStock.xlsx", said(0))
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    ' The configuration code maker (frmConfig) with the theme BlackBeauty picked: the code made sets that theme.
    <Test>
    Public Sub ConfigCodeSetsThePickedTheme()
        Dim byPanel = SystemData.WallPaper.ByBackPanel, code = ""
        SystemData.WallPaper.ByBackPanel = False ' no main window's wall panel here for the wallpaper preview
        IO.File.Copy(GetType(oLIB).Assembly.Location, IO.Path.Combine(SqlServerStandIn.Home, "HisabSys.dll"), True) ' the install folder, whose versions Load shows
        Try
            Using f = CType(Activator.CreateInstance(GetType(oLIB).Assembly.GetType("HisabSys.frmConfig"), True), Form)
                Dim failed = FormsTests.WithWatch(Sub()
                                                      f.Show()
                                                      EntryTests.Type(f, "TxtBoxHint1", "Hisab")
                                                      EntryTests.Type(f, "TxtBoxHint2", "Hisab Accounts")
                                                      EntryTests.Type(f, "TxtBoxHint3", "ABCDEFGHIJKL")
                                                      EntryTests.Type(f, "TxtBoxHint8", "sa")
                                                      EntryTests.Type(f, "PwdEye2", "secret")
                                                      EntryTests.Pick(f, "Cbo4", "BlackBeauty")
                                                      EntryTests.Click(f, "btnCode")
                                                      code = EntryTests.Ctl(Of Control)(f, "TxtBox5").Text
                                                  End Sub, New HashSet(Of Form)({f}), Nothing)
                Assert.IsEmpty(failed, String.Join(vbLf, failed))
            End Using
        Finally
            SystemData.WallPaper.ByBackPanel = byPanel
        End Try
        StringAssert.Contains(".SetTheme = eTheme.BlackBeauty" & vbCrLf, code)
    End Sub

End Class
