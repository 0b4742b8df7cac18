Imports NUnit.Framework
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports HisabSys

''' <summary>Forms of HisabGST with a DevExpress grid (stubs/DevExpress), driven with the keyboard as a user drives them,
''' with a company open: the grid shows the rows of its DataSource, and the form's code reads the picked row back.</summary>
<TestFixture>
Public Class GridTests
    Private Shared Co As String

    <OneTimeSetUp>
    Public Sub OpenCompany()
        Co = TestCompany.Open("Grid Test Traders")
    End Sub

    <OneTimeTearDown>
    Public Sub DeleteCompany()
        TestCompany.Delete(Co) : Co = Nothing
    End Sub

    ''' <summary>The grid of a form, its view and the DataGridView that shows it; the rows shown, as text.</summary>
    Private Shared Function Shown(f As Form, ByRef view As GridView, ByRef dgv As DataGridView) As List(Of String)
        Dim gc = CType(f.Controls.Find("GridControl1", True)(0), GridControl)
        view = CType(gc.MainView, GridView) : dgv = CType(gc.Controls(0), DataGridView)
        Return dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.FormattedValue))).ToList()
    End Function

    ''' <summary>A key stroke as the message loop hands it to the focused control: key down (the control and its form
    ''' see it first), the character it types, key up.</summary>
    Private Shared Sub Press(c As Control, key As Keys, Optional ch As Char = Nothing)
        Dim wndProc = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For Each m In {Message.Create(c.Handle, &H100, CType(key, IntPtr), IntPtr.Zero), Message.Create(c.Handle, &H102, CType(AscW(ch), IntPtr), IntPtr.Zero), Message.Create(c.Handle, &H101, CType(key, IntPtr), IntPtr.Zero)}
            If m.Msg = &H102 AndAlso ch = Nothing Then Continue For
            If Not c.PreProcessMessage(m) Then wndProc.Invoke(c, {m})
        Next
    End Sub

    Private Shared Function Query(sql As String) As DataTable
        Return DataMaster.oSQL.openQuery(sql, eConnString.BussinessOrData, -100)
    End Function

    ' The supplier list that the purchase screen opens (frmPurchaseMedicineWholesale.ShowVendorList): Down, Enter.
    <Test>
    Public Sub VendorListShowsTheSuppliersAndReturnsThePickedOne()
        Dim rows As List(Of String) = Nothing, v As GridView = Nothing, g As DataGridView = Nothing
        Dim frm As New HisabGST.VendorList With {.myEntryMode = "Purchase"}
        Dim failed = FormsTests.WithWatch(Sub() frm.ShowDialog(), New HashSet(Of Form), Function(f)
                                                                                         If f IsNot frm Then Return False
                                                                                         rows = Shown(f, v, g)
                                                                                         g.Focus()
                                                                                         Press(g, Keys.Down) : Press(g, Keys.Enter, ChrW(13))
                                                                                         Return True
                                                                                     End Function)
        frm.Close()
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
        Dim expected = Query("SELECT nm, identifier, hID FROM acclist WHERE is_ledger < 2 AND (PrimaryLavelID=36 OR PrimaryLavelID=27) ORDER BY nm")
        CollectionAssert.AreEqual(expected.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & "|" & r(1).ToString), rows)
        Assert.AreEqual(expected.Rows(1)("hID").ToString, frm.myChoice)
    End Sub

    ' List-tables > Others > Activate Tax (frmTax): the template's GST rates; Right, Right, Space ticks Inactive on 28% GST, Save Details.
    <Test>
    Public Sub ActivateTaxShowsTheRatesAndSavesTheTickedInactiveCell()
        Dim rows As List(Of String) = Nothing, v As GridView = Nothing, g As DataGridView = Nothing
        Dim failed = FormsTests.WithWatch(
            Sub()
                Using f As New HisabGST.frmTax : f.ShowDialog() : End Using
            End Sub, Nothing,
            Function(f)
                If f.GetType.Name = "frmTax" Then
                    rows = Shown(f, v, g)
                    v.FocusedRowHandle = v.LocateByDisplayText(0, v.Columns("nm"), "28% GST")
                    g.Focus()
                    Press(g, Keys.Right) : Press(g, Keys.Right) ' to Inactive
                    Press(g, Keys.Space, " "c)
                    f.Controls.Find("btnSaveDetails", True)(0).Focus()
                    f.ClickLater("btnSaveDetails")
                    Return True
                End If
                If BoxText(f) <> "Completed Successfully" Then Return False
                f.Later(New MethodInvoker(AddressOf f.Close))
                f.Later(New MethodInvoker(AddressOf Application.OpenForms.OfType(Of HisabGST.frmTax).Single.Close))
                Return True
            End Function)
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
        Dim saved = Query("SELECT nm, listValue, is_inactive FROM ListMaster WHERE underGroupID=8 ORDER BY nm").Rows.Cast(Of DataRow)
        CollectionAssert.AreEqual(saved.Select(Function(r) r(0).ToString & "|" & CDec(r(1)).ToString("N2") & "|False"), rows) ' as the template has them
        CollectionAssert.AreEqual(saved.Select(Function(r) r(0).ToString = "28% GST"), saved.Select(Function(r) CBool(r(2))))
    End Sub

    ' Task Manager's Find list (frmTaskListGrid): a search that finds no task lists the tasks again; the task picked
    ' there with Enter is the one returned.
    <Test>
    Public Sub TaskListReturnsTheTaskPickedAfterASearchFindsNone()
        DataMaster.oSQL.Run.NonQuery("INSERT INTO Tasks (TaskTitle, ProposedStartDate, PresentStatus) VALUES ('Call the bank', '2025-03-31', 'Open')")
        Dim frm As New HisabGST.frmTaskListGrid, v As GridView = Nothing, g As DataGridView = Nothing
        EntryTests.Run(Sub()
                           frm.ShowDialog()
                           frm.Dispose()
                       End Sub, New Dictionary(Of String, Action(Of Form)) From {
                       {"frmTaskListGrid", Sub(f)
                                               EntryTests.Type(f, "TxtBox1", "Nothing")
                                               EntryTests.Click(f, "btnSearch")
                                               Shown(f, v, g)
                                               v.FocusedRowHandle = v.LocateByDisplayText(0, v.Columns("TaskTitle"), "Call the bank")
                                               g.Focus() : Press(g, Keys.Enter, ChrW(13))
                                           End Sub}})
        Assert.AreEqual(Query("SELECT hID FROM Tasks WHERE TaskTitle = 'Call the bank'").Rows(0)(0), frm.myChoice)
        Assert.AreEqual({"No such task available"}, EntryTests.Said)
    End Sub

    ' A list (LstView) bound to a table whose key column comes first, the key hidden: each value shows under its own header.
    <Test>
    Public Sub ListWithItsKeyColumnHiddenShowsEachValueUnderItsHeader()
        Using l As New HisabSys.Controls.LstView With {.KeyField = "hID", .View = View.Details}
            Dim t As New DataTable
            t.Columns.Add("hID") : t.Columns.Add("nm") : t.Columns.Add("city")
            t.Rows.Add("7", "Ram Traders", "Pune")
            l.DataSource = t
            Assert.AreEqual({"nm", "city"}, l.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text).ToArray)
            Assert.AreEqual({"Ram Traders", "Pune"}, l.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(c) c.Text).ToArray)
        End Using
    End Sub

    ' A record navigator (RecStrNavigator) bound to a table with no rows (the company's contacts): it binds, on no record.
    <Test>
    Public Sub RecordNavigatorBindsToATableWithNoRows()
        Using f As New Form, nav As New HisabSys.AEM.RecStrNavigator
            f.Controls.Add(nav) : f.Show()
            nav.SetConnString()
            nav.SetPARENT(New BindingSource, "Contacts", "hID")
            Assert.AreEqual("", nav.IdCur)
        End Using
    End Sub

    ' A grid with an image column put in by ColImageInsert, shown by its DisplayList: it takes a table, then another, and
    ' keeps the one image column.
    <Test>
    Public Sub GridWithAnImageColumnTakesANewDataSource()
        Using f As New Form, g As New HisabSys.Controls.DataGridView
            f.Controls.Add(g) : f.Show()
            g.ColDisplay.DisplayList = "nm"
            g.ColImageInsert("Pic", 0)
            Dim t As New DataTable
            t.Columns.Add("nm") : t.Rows.Add("Widget A")
            g.DataSource = t
            g.DataSource = t.Copy
            Assert.AreEqual(1, g.Columns.Cast(Of DataGridViewColumn).Count(Function(c) c.Name = "Pic"))
        End Using
    End Sub

    ' The print preview's line grid (a read-only DataGridViewBase): Down moves to the next line.
    <Test>
    Public Sub ReadOnlyLineGridMovesDownALine()
        Using f As New Form, g As New HisabSys.Controls.DataGridViewBase With {.ReadOnly = True, .AllowUserToAddRows = False, .ColumnCount = 1}
            f.Controls.Add(g) : f.Show()
            g.Rows.Add("Line 1") : g.Rows.Add("Line 2")
            g.Focus() : Press(g, Keys.Down)
            Assert.AreEqual(1, g.CurrentCell.RowIndex)
        End Using
    End Sub

End Class
