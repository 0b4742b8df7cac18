Imports NUnit.Framework
Imports HisabSys
Imports CrystalDecisions.CrystalReports.Engine

' The Print-level menu of the main window as a user runs it: a company open with a purchase, a sale to a customer and a
' payment in it, aMDIParent_SQL shown as Sub Main shows it, each item clicked (the hidden ones that have a shortcut
' too), the period and month dialogs answered with OK, the report's selection form driven, and the report's window
' looked for. The hidden Final Reports and the hidden View-level menu have no shortcut: no user reaches them.
<TestFixture>
Public Class ReportMenuTests
    Private Shared Co As String, Main As Form
    Private Shared ReadOnly Docs As New List(Of ReportDocument)
    Private Shared ReadOnly Saved As New Dictionary(Of String, Object) ' the program's culture and entry date, set again as they were

    Private Shared Sub Proc(name As String, ParamArray v As Object())
        Dim ps = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
        For i = 0 To v.Length - 1 Step 3
            ps.Add(DataMaster.oSQL.Paramertic.MkParam(CStr(v(i)), CType(v(i + 1), SqlDbType), v(i + 2)))
        Next
        DataMaster.oSQL.Paramertic.RunStored(name, eConnString.BussinessOrData, ps, -100)
        Assert.AreEqual(True, ps(0).Value, CStr(ps(2).Value))
    End Sub

    ' A voucher as the entry screens save it, with its item line when an item is given.
    Private Shared Sub Voucher(sp As String, entry As String, dr As Object, cr As Object, amt As Decimal, side As Integer, Optional item As Object = Nothing, Optional qty As Decimal = 0)
        Proc(sp, "@journal_dt", SqlDbType.NVarChar, New Date(2024, 5, 10).ToString("D", oLIB.CULTURE.GetIndia), "@EntryType", SqlDbType.Char, entry,
                                "@entryScreen", SqlDbType.Char, entry, "@DrAccID", SqlDbType.Int, dr, "@CrAccID", SqlDbType.Int, cr, "@dr_amt", SqlDbType.Decimal, amt,
                                "@dr_side", SqlDbType.Int, side, "@create_user", SqlDbType.Int, 1)
        If item Is Nothing Then Return
        Dim j = DataMaster.oSQL.openQuery("SELECT TOP 2 hID, journalGUID FROM journal ORDER BY hID DESC").Rows(1) ' the bill's own row, written before its other side
        Proc("usp_InsertItemTran", "@JournalID", SqlDbType.Int, j("hID"), "@journalGUID", SqlDbType.Char, j("journalGUID"), "@ItemID", SqlDbType.Int, item,
             "@batch", SqlDbType.NVarChar, "B1", "@qty", SqlDbType.Decimal, qty, "@totqty", SqlDbType.Decimal, qty, "@totSaleQty", SqlDbType.Decimal, qty,
             "@billRate", SqlDbType.Decimal, amt / qty, "@prate", SqlDbType.Decimal, 60D, "@TaxableAmt", SqlDbType.Decimal, amt, "@NetAmt", SqlDbType.Decimal, amt,
             "@dr_side", SqlDbType.Int, side, "@referance", SqlDbType.VarChar, "R1", "@isvalid", SqlDbType.Bit, 1, "@itemtype", SqlDbType.Int, 2, "@create_user", SqlDbType.Int, 1)
    End Sub

    <OneTimeSetUp>
    Public Sub OpenCompanyAndMainWindow()
        For Each f In {"IsSetCulture", "Culture_v", "Default_dt_v"}
            Saved(f) = GetType(SystemData.Master).GetField(f, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
        Next
        Co = TestMain.Open("Report Menu Traders", AddressOf oLIB.CULTURE.SetHisabCulture, False) ' the culture as Config.Init.Submit sets it; of Sub Main's handlers, the company options' only
        IO.Directory.CreateDirectory(SystemData.Master.HisabHome & "Reports\EXPORTS") ' as the build ships it beside HisabGST.exe; here the program's folder is the runner's
        Proc("usp_InsertAcclist", "@nm", SqlDbType.NVarChar, "Ram Traders", "@underGroupID", SqlDbType.Int, 35, "@is_ledger", SqlDbType.Int, 1, "@PrimaryLavelID", SqlDbType.Int, 35)
        Dim customer = DataMaster.oSQL.Run.GetValue("SELECT MAX(hID) FROM acclist")
        DataMaster.oSQL.Run.NonQuery("INSERT INTO items (nm) VALUES ('Test item')")
        Dim item = DataMaster.oSQL.Run.GetValue("SELECT hID FROM items WHERE nm = 'Test item'")
        Voucher("usp_AddPurchaseSale", "Purchase", 30, 27, 600D, 1, item, 10D) ' cash purchase
        Voucher("usp_AddPurchaseSale", "Sales", 29, customer, 400D, 0, item, 4D) ' credit sale
        Voucher("usp_InsertJournal", "Payment", 42, 27, 150D, 1) ' transport paid in cash
        SystemData.Master.Default_dt = New Date(2024, 5, 10) ' the entry date of the vouchers, as Change Entry Date (F2) sets it
        ShowMain()
    End Sub

    ' The main window, the program's default instance of aMDIParent_SQL, as Sub Main sets it up and shows it.
    Private Shared Sub ShowMain()
        If Main IsNot Nothing AndAlso Not Main.IsDisposed Then Return
        Dim forms = GetType(HisabGST.aMDIParent_SQL).Assembly.GetType("My.MyProject").GetProperty("Forms", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        Main = CType(forms.GetType.GetProperty("aMDIParent_SQL").GetValue(forms), Form)
        Assert.IsEmpty(TestMain.Show(Main, False)) ' no wall colours
        Application.DoEvents()
    End Sub

    <OneTimeTearDown>
    Public Sub CloseAll()
        TestMain.Close(Co, Main) : Co = Nothing ' and the program's culture is set again at the next start
        For Each f In {"IsSetCulture", "Culture_v", "Default_dt_v"}
            GetType(SystemData.Master).GetField(f, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, Saved(f))
        Next
    End Sub

    ' Closes a report window as its user does; under Mono, Close also validates the controls that never had the focus
    ' (a required box left empty keeps the window open; on Windows a dialog's Close validates none).
    Private Shared Sub Shut(f As Form)
        f.Close()
        If f.Visible Then f.Dispose()
    End Sub

    ''' <summary>Clicks a menu item of the main window and answers the period and month dialogs with OK. The report
    ''' windows that open are named in the result: a viewer by its report (its document kept in Docs), a form by its
    ''' class; a form is prepared, its <paramref name="button"/> clicked, and closed. Any other window (but a message
    ''' box saying <paramref name="message"/>) or exception is a failure.</summary>
    Friend Shared Function Run(item As String, failed As List(Of String), Optional button As String = "", Optional prepare As Action(Of Form) = Nothing, Optional message As String = "") As List(Of String)
        Dim opened As New List(Of String)
        Docs.Clear()
        ShowMain() ' again after a timeout closed every window
        Dim mi = MenuItems(CType(Main.Controls.Find("My_MenuStrip", True)(0), MenuStrip).Items).First(Function(i) i.Name = item)
        failed.AddRange(FormsTests.WithWatch(Sub() mi.PerformClick(), New HashSet(Of Form) From {Main},
            Function(f)
                If f.Name = "frmPERIODx" OrElse f.Name = "frmPERIOD" Then f.ClickLater("btnOK") : Return True
                If (f.GetType Is GetType(Form) OrElse f.GetType.Name = "DialogForm") AndAlso f.AcceptButton IsNot Nothing Then f.AcceptButton.PerformClick() : Return True ' InputBox's default, a file dialog's Save
                If f.Name = "frmLOOKList" Then ' a lookup: the first entry
                    CType(f.Controls.Find("LstView1", True)(0), ListView).Items(0).Selected = True
                    opened.Add(f.Name) : f.Later(New MethodInvoker(AddressOf f.Close)) : Return True
                End If
                If f.Name = "MonthPicker" Then ' the month of the vouchers: the default (today) lies beyond the company's year
                    CType(f.Controls.Find("dtExpDt", True)(0), Controls.TxtBoxMYr).Value = New Date(2024, 5, 1)
                    f.ClickLater("btnExit") : Return True
                End If
                If message <> "" AndAlso message.Split("|"c).Contains(BoxText(f)) Then
                    f.Later(New MethodInvoker(AddressOf f.Close)) : Return True
                End If
                If TypeOf f Is HisabSAP.frmCRYSTAL_SAP_VIEWER Then Take(CType(f, HisabSAP.frmCRYSTAL_SAP_VIEWER), opened) : Return True
                If Not f.GetType.FullName.StartsWith("HisabGST.") OrElse f.Name = "frmErrorBox" Then Return False
                Dim first = opened.Count = 0 ' the form the menu opens, not one that it opens in turn
                opened.Add(f.GetType.Name)
                f.Later(New MethodInvoker(
                    Sub()
                        Try
                            If first Then prepare?.Invoke(f)
                            If Not first Then f.Controls.Find("TaxList", True).OfType(Of CheckedListBox).FirstOrDefault()?.SetItemChecked(0, True) ' a picker: the first entry
                            If first AndAlso button <> "" Then CType(f.Controls.Find(button, True)(0), Button).PerformClick()
                        Catch ex As Exception
                            failed.Add(ex.ToString)
                        End Try
                        Shut(f)
                    End Sub))
                Return True
            End Function))
        For Each v In Application.OpenForms.OfType(Of HisabSAP.frmCRYSTAL_SAP_VIEWER).ToList() ' the viewers shown as the work ended
            Take(v, opened)
        Next
        Return opened
    End Function

    Private Shared Sub Take(v As HisabSAP.frmCRYSTAL_SAP_VIEWER, opened As List(Of String))
        opened.Add(v.myReportName)
        Docs.Add(CType(v.ViewerRef1.ReportSource, ReportDocument))
        Shut(v)
    End Sub

    <TestCase("LedgerToolStripMenuItem", "PrintLedger", "btnPrint", "RepoAccountsLedgerSummaryByVoucherID.rpt")>
    <TestCase("ItemLedgerToolStripMenuItem", "frmPrintItemLedger", "btnPrint", "ReportItemsLedgerValidStock.rpt")>
    <TestCase("AnalysisReportsToolStripMenuItem", "frmAnalysisReports", "btnPrint", "frmSalesProfit", "ListBoxAnalysis")>
    <TestCase("OtherReportsToolStripMenuItem", "frmOtherReports", "btnPrint1", "repoItemList.rpt", "ListBoxStock")>
    <TestCase("BatchSearchToolStripMenuItem1", "frmBatchSearchNew", "", "")>
    <TestCase("FullItemLedgerToolStripMenuItem", "frmPrintItemLedgerFull", "btnPrint", "ReportItemsLedger.rpt")>
    <TestCase("GSTReportsToolStripMenuItem", "frmGSTreports", "btnPrintGSTR1", "GSTR3B.rpt", "ListBoxGstr1")>
    <TestCase("PeriodicSalesToolStripMenuItem", "", "", "SalesRegister.rpt")>
    <TestCase("PeriodicPurchaseToolStripMenuItem", "", "", "PurchaseRegister.rpt")>
    <TestCase("PrintCombinedLedgerToolStripMenuItem", "PrintCombindLedger", "btnPrint", "ReportCombinedLedger.rpt")>
    <TestCase("PeriodicSalesReturnToolStripMenuItem", "", "", "SalesReturn.rpt")>
    <TestCase("MulticompanyLedgerToolStripMenuItem", "frmCombindAccountsAnalysis", "btnSearch", "", "", "CompID1=<co>,AccID1=42")>
    <TestCase("MultipleBillPrintToolStripMenuItem", "frmMultiSaleBills", "btnFind", "")>
    <TestCase("PeriodicSalesOrderToolStripMenuItem", "", "", "SalesOrder.rpt")>
    <TestCase("PurchaseWiseSalesToolStripMenuItem", "frmMultiPurchaseBills", "btnPrint", "repoSalesPerPurchase.rpt", "GridView1")>
    Public Sub PrintLevelItemOpensItsReport(item As String, form As String, button As String, report As String, Optional pick As String = "", Optional fill As String = "")
        Dim failed As New List(Of String)
        Dim opened = Run(item, failed, button,
            Sub(f) ' the user picks the first entry of a list (a list box or a grid's rows) and fills the boxes named
                Dim list = If(pick = "", Nothing, f.Controls.Find(pick, True).OfType(Of ListBox).FirstOrDefault())
                If list IsNot Nothing Then list.SelectedIndex = 0 Else If pick <> "" Then CObj(f.GetType.GetProperty(pick, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)).SelectRow(0)
                For Each kv In fill.Split({","c}, StringSplitOptions.RemoveEmptyEntries)
                    f.Controls.Find(kv.Split("="c)(0), True)(0).Text = kv.Split("="c)(1).Replace("<co>", Co)
                Next
            End Sub, "Completed")
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
        Assert.AreEqual((form & "," & report).Split({","c}, StringSplitOptions.RemoveEmptyEntries), opened.ToArray())
    End Sub

    ' Other Reports (F11), GST Reports and Analysis Reports: each entry of each list, picked and printed; the pickers
    ' it opens answered with their first entry.
    <Test>
    Public Sub EachListedReportOpensItsReport()
        Dim bad As New List(Of String)
        For Each pair In {"ListBoxStock btnPrint1 OtherReports", "ListBox2 BtnPrint2 OtherReports", "ListBoxDuePayment btnPrint OtherReports", "ListBoxMisc btnPrintMisc OtherReports",
                          "ListBoxStatutory btnPrintStatutory OtherReports", "ListBoxGstr1 btnPrintGSTR1 GSTReports", "ListBoxAnalysis btnPrint AnalysisReports"}
            Dim t = pair.Split(" "c)
            For n = 0 To 99
                Dim i = n
                Dim failed As New List(Of String), entry = ""
                Dim opened = Run(t(2) & "ToolStripMenuItem", failed, t(1),
                    Sub(f)
                        Dim list = CType(f.Controls.Find(t(0), True)(0), ListBox)
                        If TypeOf list.Parent Is TabPage Then list.Parent.Parent.GetType.GetProperty("SelectedTab").SetValue(list.Parent.Parent, list.Parent)
                        If i < list.Items.Count Then list.SelectedIndex = i : entry = list.Text
                    End Sub, "Completed|Want to see report group by Manufacturer?")
                If entry = "" Then Exit For
                If entry = "Manufacture wise profit" Then Continue For ' a stub by design: it shows the manufacturer picked
                If entry = "HSN wise Purchase" Then ' no viewer: a CSV in Reports\EXPORTS with the purchase's line (no HSN, 10 for 600)
                    Assert.AreEqual({"hsn,Qty,Unit,Taxpercent,TaxableAmt,TaxAmt,CGST,SGST,IGST,TotalAmt", ",10.00,UNIT,0.00,600.00,0.00,0.00,0.00,0,600.00"}, IO.File.ReadAllLines(SystemData.Master.ExportsPath & "HSNwiseb2b.csv"))
                    opened.Add("HSNwiseb2b.csv")
                End If
                If failed.Count > 0 OrElse opened.Count < 2 Then bad.Add(t(0) & "(" & i & ") " & entry & ": " & String.Join(" | ", opened) & " " & String.Join(vbLf, failed))
            Next
        Next
        Assert.IsEmpty(bad, String.Join(vbLf, bad))
    End Sub

    ' Analysis Reports, its first report (sale bill wise profit) for the month picked: the sale in May, no bill in June.
    <Test>
    Public Sub SalesProfitListsTheMonthPicked()
        Dim rows As New List(Of Integer)
        ShowMain()
        Dim mi = MenuItems(CType(Main.Controls.Find("My_MenuStrip", True)(0), MenuStrip).Items).First(Function(i) i.Name = "AnalysisReportsToolStripMenuItem")
        For Each m In {5, 6}
            Assert.IsEmpty(FormsTests.WithWatch(Sub() mi.PerformClick(), New HashSet(Of Form) From {Main},
                Function(f)
                    Select Case f.GetType.Name
                        Case "frmAnalysisReports"
                            f.Later(Sub()
                                        CType(f.Controls.Find("ListBoxAnalysis", True)(0), ListBox).SelectedIndex = 0
                                        CType(f.Controls.Find("btnPrint", True)(0), Button).PerformClick()
                                        f.Close()
                                    End Sub)
                        Case "MonthPicker" : CType(f.Controls.Find("dtExpDt", True)(0), Controls.TxtBoxMYr).Value = New Date(2024, m, 1) : f.ClickLater("btnExit")
                        Case "frmSalesProfit"
                            Dim bound = CObj(f.Controls.Find("GridControl1", True)(0)).DataSource
                            rows.Add(If(bound Is Nothing, 0, CType(bound, BindingSource).Count))
                            f.Later(New MethodInvoker(AddressOf f.Close))
                        Case Else : Return False
                    End Select
                    Return True
                End Function))
        Next
        Assert.AreEqual({1, 0}, rows.ToArray())
    End Sub

    ' GST Reports > Export to CSV for the sale's month, and Periodic Sale Purchase to CSV: the returns' files, the HSN summary with the sale
    <TestCase("btnExportCSV")>
    <TestCase("btnPeriodicGST")>
    Public Sub GstExportWritesTheReturnFiles(button As String)
        Dim failed As New List(Of String)
        If IO.Directory.Exists(SystemData.Master.ExportsPath) Then IO.Directory.Delete(SystemData.Master.ExportsPath, True) ' the form clears HisabHome's Reports\EXPORTS; here it writes to the server's, where a file left is asked over
        Run("GSTReportsToolStripMenuItem", failed, button, Sub(f) CType(f.Controls.Find("cboCrAc", True)(0), ComboBox).SelectedIndex = 0, "Completed successfully")
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
        Assert.AreEqual({"HSN,Description,UQC,Total Quantity,Total Value,Taxable Value,Integrated Tax Amount,Central Tax Amount,State/UT Tax Amount,Cess Amount,Rate", ",,UNT-UNITS,4.00,400.00,400.00,0,0.00,0.00,0.00,0.00"}, IO.File.ReadAllLines(SystemData.Master.ExportsPath & "HSNComb.csv"))
    End Sub

    ' Ledger (F10) for an account with a voucher: the account searched by name, Summary unchecked, Print, the period OK'd:
    ' the detailed ledger gets the account's selection formula, the period and the balances.
    <Test>
    Public Sub LedgerOfAnAccountGetsItsFormulaPeriodAndBalances()
        Dim failed As New List(Of String)
        Dim opened = Run("LedgerToolStripMenuItem", failed, "btnPrint",
            Sub(f)
                f.Controls.Find("TxtBox1", True)(0).Text = "Transportation"
                CType(f.Controls.Find("btnSearch", True)(0), Button).PerformClick()
                CType(f.Controls.Find("chkSummary", True)(0), CheckBox).Checked = False
            End Sub)
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
        Assert.AreEqual({"PrintLedger", "RepoAccountsLedger.rpt"}, opened.ToArray())
        Dim d1 = New Date(2024, 4, 1), d2 = New Date(2025, 3, 31)
        Assert.AreEqual("{AccountsLedger.DrAccID} = 42 AND {AccountsLedger.journal_dt} >= DateTime(" & oLIB.Dates.ToSaveSql(d1) & ") AND {AccountsLedger.journal_dt} <= DateTime(" & oLIB.Dates.ToSaveSql(d2) & ")", Docs(0).RecordSelectionFormula)
        ' from, to, opening, closing, closing dr, closing cr, address, opening dr, opening cr
        Assert.AreEqual({d1, d2, 0D, 150D, 150D, 0D, DBNull.Value, 0D, 0D},
                        Docs(0).DataDefinition.ParameterFields.Cast(Of ParameterFieldDefinition).Select(Function(p) p.CurrentValues.Cast(Of CrystalDecisions.Shared.ParameterDiscreteValue).Single.Value).ToArray())
    End Sub

    ' Batch Search closed by Esc (a key press posted to the focused control, as Mono's X driver posts it), with the item's
    ' batch picked by Enter (the lines' grid has the focus) and with nothing picked: the window closes each time with no
    ' error, and the main window stays shown and its menu opens it again.
    <Test>
    Public Sub BatchSearchClosesOnEsc()
        Dim failed As New List(Of String), closed As New List(Of Boolean), x = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUI"), msg = GetType(Control).Assembly.GetType("System.Windows.Forms.Msg")
        ShowMain()
        For Each pick In {True, False}
            Dim mi = MenuItems(CType(Main.Controls.Find("My_MenuStrip", True)(0), MenuStrip).Items).First(Function(i) i.Name = "BatchSearchToolStripMenuItem1")
            failed.AddRange(FormsTests.WithWatch(Sub() mi.PerformClick(), New HashSet(Of Form) From {Main},
                Function(f)
                    If f.Name <> "frmBatchSearchNew" Then Return False
                    AddHandler f.FormClosed, Sub() closed.Add(pick)
                    f.Later(Sub()
                                For Each l In If(pick, {"ItemList1", "BatchList1"}, {})
                                    Dim c = CType(f.Controls.Find(l, True)(0), ListBox)
                                    c.SelectedIndex = Math.Max(0, c.FindStringExact("Test item")) ' the item, then its one batch
                                    c.GetType.GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {New KeyPressEventArgs(ChrW(13))})
                                Next
                                x.GetMethod("PostMessage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static, Nothing, {GetType(IntPtr), msg, GetType(IntPtr), GetType(IntPtr)}, Nothing).Invoke(Nothing, {f.ActiveControl.Handle, [Enum].ToObject(msg, &H100), New IntPtr(Keys.Escape), IntPtr.Zero})
                            End Sub)
                    Return True
                End Function))
        Next
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
        Assert.AreEqual({True, False}, closed.ToArray())
        Assert.IsTrue(Main.Visible)
    End Sub

End Class
