Imports NUnit.Framework
Imports HisabSys
Imports CrystalDecisions.CrystalReports.Engine

' The Print-level menu of the main window as a user runs it: a company open, aMDIParent_SQL shown as Sub Main shows it,
' each item clicked (the hidden ones that have a shortcut too), the period dialog answered with OK, and the report's
' window looked for. The hidden Final Reports and the hidden View-level menu have no shortcut: no user reaches them.
<TestFixture>
Public Class ReportMenuTests
    Private Shared Co As String, Main As Form, Culture As Globalization.CultureInfo

    <OneTimeSetUp>
    Public Sub OpenCompanyAndMainWindow()
        Culture = Threading.Thread.CurrentThread.CurrentCulture
        oLIB.CULTURE.SetHisabCulture() ' as Config.Init.Submit
        AddHandler SystemEvents.CompanyCodeChanged, AddressOf HisabGST.LocalUsrRole.ResetByCompanyChanged ' as Sub Main
        Co = TestCompany.Open("Report Menu Traders")
        Dim forms = GetType(HisabGST.aMDIParent_SQL).Assembly.GetType("My.MyProject").GetProperty("Forms", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        Main = CType(forms.GetType.GetProperty("aMDIParent_SQL").GetValue(forms), Form)
        SystemData.MainForm.SetStripMenu(CType(Main.Controls.Find("My_MenuStrip", True)(0), MenuStrip))
        SystemData.Master.SetMainForm(Main)
        Main.Show()
        Application.DoEvents()
    End Sub

    <OneTimeTearDown>
    Public Sub CloseAll()
        Main?.Dispose() : Main = Nothing
        RemoveHandler SystemEvents.CompanyCodeChanged, AddressOf HisabGST.LocalUsrRole.ResetByCompanyChanged
        TestCompany.Delete(Co) : Co = Nothing
        Threading.Thread.CurrentThread.CurrentCulture = Culture
    End Sub

    ''' <summary>Clicks a menu item of the main window; answers the period dialog with its default period; the report
    ''' windows that open (a viewer by its report name, a form by its class name) are closed and named in the result,
    ''' after <paramref name="drive"/> has worked on them. Any other window or exception is a failure.</summary>
    Friend Shared Function Run(item As String, failed As List(Of String), Optional drive As Func(Of Form, Boolean) = Nothing) As List(Of String)
        Dim opened As New List(Of String)
        Dim mi = Items(CType(Main.Controls.Find("My_MenuStrip", True)(0), MenuStrip).Items).First(Function(i) i.Name = item)
        failed.AddRange(FormsTests.WithWatch(Sub() mi.PerformClick(), New HashSet(Of Form) From {Main},
            Function(f)
                If f.Name = "frmPERIODx" OrElse f.Name = "frmPERIOD" Then
                    Dim ok = CType(f.Controls.Find("btnOK", True)(0), Button)
                    f.BeginInvoke(New MethodInvoker(AddressOf ok.PerformClick))
                    Return True
                End If
                If Not f.GetType.FullName.StartsWith("HisabGST.") AndAlso TypeOf f IsNot HisabSAP.frmCRYSTAL_SAP_VIEWER Then Return False
                If drive IsNot Nothing AndAlso drive(f) Then Return True
                opened.Add(If(TryCast(f, HisabSAP.frmCRYSTAL_SAP_VIEWER)?.myReportName, f.GetType.Name))
                f.BeginInvoke(New MethodInvoker(Sub() Shut(f)))
                Return True
            End Function))
        For Each v In Application.OpenForms.OfType(Of HisabSAP.frmCRYSTAL_SAP_VIEWER).ToList()
            If drive Is Nothing OrElse Not drive(v) Then opened.Add(v.myReportName)
            v.Close()
        Next
        Return opened
    End Function

    Private Shared Function Items(c As ToolStripItemCollection) As IEnumerable(Of ToolStripItem)
        Return c.Cast(Of ToolStripItem).SelectMany(Function(i) If(TypeOf i Is ToolStripMenuItem, Items(CType(i, ToolStripMenuItem).DropDownItems), {}).Prepend(i))
    End Function

    ' Closes a report window as its user does; under Mono, Close also validates the controls that never had the focus
    ' (a required box left empty keeps the window open; on Windows a dialog's Close validates none).
    Private Shared Sub Shut(f As Form)
        f.Close()
        If f.Visible Then f.Dispose()
    End Sub

    <TestCase("LedgerToolStripMenuItem", "PrintLedger")>
    <TestCase("ItemLedgerToolStripMenuItem", "frmPrintItemLedger")>
    <TestCase("AnalysisReportsToolStripMenuItem", "frmAnalysisReports")>
    <TestCase("OtherReportsToolStripMenuItem", "frmOtherReports")>
    <TestCase("BatchSearchToolStripMenuItem1", "frmBatchSearchNew")>
    <TestCase("FullItemLedgerToolStripMenuItem", "frmPrintItemLedgerFull")>
    <TestCase("GSTReportsToolStripMenuItem", "frmGSTreports")>
    <TestCase("PeriodicSalesToolStripMenuItem", "SalesRegister.rpt")>
    <TestCase("PeriodicPurchaseToolStripMenuItem", "PurchaseRegister.rpt")>
    <TestCase("PrintCombinedLedgerToolStripMenuItem", "PrintCombindLedger")>
    <TestCase("PeriodicSalesReturnToolStripMenuItem", "SalesReturn.rpt")>
    <TestCase("MulticompanyLedgerToolStripMenuItem", "frmCombindAccountsAnalysis")>
    <TestCase("MultipleBillPrintToolStripMenuItem", "frmMultiSaleBills")>
    <TestCase("PeriodicSalesOrderToolStripMenuItem", "SalesOrder.rpt")>
    <TestCase("PurchaseWiseSalesToolStripMenuItem", "frmMultiPurchaseBills")>
    Public Sub PrintLevelItemOpensItsReport(item As String, report As String)
        Dim failed As New List(Of String)
        Dim opened = Run(item, failed)
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
        Assert.AreEqual({report}, opened.ToArray())
    End Sub

    ' Ledger (F10) for an account with a voucher: the account searched by name, Summary unchecked, Print, the period OK'd:
    ' the detailed ledger gets the account's selection formula, the period and the balances.
    <Test>
    Public Sub LedgerOfAnAccountGetsItsFormulaPeriodAndBalances()
        Dim ps = DataMaster.oSQL.Paramertic.MkParam3Collection(100) ' a cash payment for transport, as CashbookPaymentNew saves it
        Dim v As Object() = {"@journal_dt", SqlDbType.NVarChar, New Date(2024, 5, 10).ToString("D", oLIB.CULTURE.GetIndia), "@EntryType", SqlDbType.Char, "Payment",
                             "@entryScreen", SqlDbType.Char, "Payment", "@DrAccID", SqlDbType.Int, 42, "@CrAccID", SqlDbType.Int, 27,
                             "@dr_amt", SqlDbType.Decimal, 150D, "@dr_side", SqlDbType.Int, 1, "@create_user", SqlDbType.Int, 1}
        For i = 0 To v.Length - 1 Step 3
            ps.Add(DataMaster.oSQL.Paramertic.MkParam(CStr(v(i)), CType(v(i + 1), SqlDbType), v(i + 2)))
        Next
        DataMaster.oSQL.Paramertic.RunStored("usp_InsertJournal", eConnString.BussinessOrData, ps, -100)
        Assert.AreEqual(True, ps(0).Value, CStr(ps(2).Value))
        Dim doc As ReportDocument = Nothing, failed As New List(Of String)
        Dim opened = Run("LedgerToolStripMenuItem", failed,
            Function(f)
                If TypeOf f Is HisabSAP.frmCRYSTAL_SAP_VIEWER Then doc = CType(CType(f, HisabSAP.frmCRYSTAL_SAP_VIEWER).ViewerRef1.ReportSource, ReportDocument) : Return False
                f.Controls.Find("TxtBox1", True)(0).Text = "Transportation"
                CType(f.Controls.Find("btnSearch", True)(0), Button).PerformClick()
                CType(f.Controls.Find("chkSummary", True)(0), CheckBox).Checked = False
                f.BeginInvoke(New MethodInvoker(Sub()
                                                    CType(f.Controls.Find("btnPrint", True)(0), Button).PerformClick()
                                                    Shut(f)
                                                End Sub))
                Return True
            End Function)
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
        Assert.AreEqual({"RepoAccountsLedger.rpt"}, opened.ToArray())
        Dim d1 = New Date(2024, 4, 1), d2 = New Date(2025, 3, 31)
        Assert.AreEqual("{AccountsLedger.DrAccID} = 42 AND {AccountsLedger.journal_dt} >= DateTime(" & oLIB.Dates.ToSaveSql(d1) & ") AND {AccountsLedger.journal_dt} <= DateTime(" & oLIB.Dates.ToSaveSql(d2) & ")", doc.RecordSelectionFormula)
        ' from, to, opening, closing, closing dr, closing cr, address, opening dr, opening cr
        Assert.AreEqual({d1, d2, 0D, 150D, 150D, 0D, DBNull.Value, 0D, 0D},
                        doc.DataDefinition.ParameterFields.Cast(Of ParameterFieldDefinition).Select(Function(p) p.CurrentValues.Cast(Of CrystalDecisions.Shared.ParameterDiscreteValue).Single.Value).ToArray())
    End Sub

End Class
