Imports NUnit.Framework
Imports HisabSys.DataMaster

''' <summary>System > General/Options and Screen Options as a user runs them, with the admin logged in (EntryTests'
''' company and menu driver): Edit, change a setting, Save; the stored row and the program's options (oOPTION1) are read.</summary>
<TestFixture>
Public Class OptionsTests
    <OneTimeSetUp>
    Public Sub OpenCompany()
        EntryTests.OpenCompany()
        ' Sub Main's main window with its wall panel (WallColors.BackPanel), which the options' wallpaper preview paints from
        HisabSys.SystemData.Master.SetMainForm(EntryTests.Main)
        HisabSys.SystemData.MainForm.WallColorsOn = True
    End Sub

    <OneTimeTearDown>
    Public Sub DeleteCompany()
        EntryTests.DeleteCompany() ' the wall panel with it (TestMain.Close)
    End Sub

    ' The main window set again with another window (as Sub Main and Config.Init's MasterForm each set it): the window it
    ' replaced, closed after, leaves the open company open
    <Test>
    Public Sub ReplacedMainWindowClosesWithoutClosingTheCompany()
        Dim replaced As New Form
        HisabSys.SystemData.Master.SetMainForm(replaced)
        HisabSys.SystemData.Master.SetMainForm(EntryTests.Main)
        Try
            EntryTests.Run(Sub()
                               replaced.Show()
                               replaced.Close()
                           End Sub, New Dictionary(Of String, Action(Of Form)))
        Finally
            replaced.Dispose() ' where its close was refused
        End Try
        Assert.AreEqual(EntryTests.Co, HisabSys.SystemData.Company.Master.CurCode)
    End Sub

    ' General/Options of the new company: its business type (the template's 1, General GST) shows in its list
    <Test>
    Public Sub BusinessTypeOfTheNewCompanyShowsInItsOptions()
        Dim shown = ""
        EntryTests.Menu("GeneralOptionsToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmGeneralOptions", Sub(f) shown = EntryTests.Ctl(Of ComboBox)(f, "cboBusinessType").Text}})
        Assert.AreEqual("General GST", shown)
    End Sub

    ' General/Options: Max Item in a Bill, the bill prefix and the business type changed and saved
    <Test>
    Public Sub GeneralOptionsSaveMaxBill()
        EntryTests.Menu("GeneralOptionsToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmGeneralOptions", Sub(f)
                                       EntryTests.Click(f, "btnEdit")
                                       EntryTests.Type(f, "TxtMaxBill", "25")
                                       EntryTests.Type(f, "txtBillPrefix", "HB/")
                                       EntryTests.Pick(f, "cboBusinessType", "Nursing Home")
                                       EntryTests.Ctl(Of Control)(f, "txtBillSuffix").Focus() ' the business type is checked as it is left
                                       EntryTests.Click(f, "btnEdit") ' Save
                                   End Sub}})
        Assert.IsEmpty(EntryTests.Said, String.Join(vbLf, EntryTests.Said))
        Assert.AreEqual(25, oSQL.Run.GetValue("SELECT max_bill FROM GeneralOptions"))
        Assert.AreEqual("HB/", CStr(oSQL.Run.GetValue("SELECT BillPrefix FROM GeneralOptions")).Trim)
        Dim opt = TestMain.Options
        Assert.AreEqual(25, opt.max_bill)
        Assert.AreEqual("HB/", opt.BillPrefix.Trim)
        Assert.AreEqual(6, opt.BusinessType)
        Assert.AreEqual(6, oSQL.Run.GetValue("SELECT BusinessType FROM GeneralOptions"))
    End Sub

    ' Screen Options: the sales screen and the purchase details screen set to Default and saved
    <Test>
    Public Sub ScreenOptionsSaveSalesScreen()
        EntryTests.Menu("ScreenOptionToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmScreenOption", Sub(f)
                                     EntryTests.Click(f, "btnEdit")
                                     EntryTests.Pick(f, "cboItem", "Name,Unit,Tax")
                                     EntryTests.Pick(f, "cboSales", "Default")
                                     EntryTests.Pick(f, "cboPurchaseDetails", "Default")
                                     EntryTests.Click(f, "btnEdit") ' Save
                                 End Sub}})
        Assert.IsEmpty(EntryTests.Said, String.Join(vbLf, EntryTests.Said))
        Assert.AreEqual({3, 1, 1}, {oSQL.Run.GetValue("SELECT ItemScreen FROM GeneralOptions"), oSQL.Run.GetValue("SELECT SalesScreen FROM GeneralOptions"), oSQL.Run.GetValue("SELECT PurchaseDetailsScreen FROM GeneralOptions")})
        Dim opt = TestMain.Options
        Assert.AreEqual({3, 1, 1}, {opt.ItemScreen, opt.SalesScreen, opt.PurchaseDetailsScreen})
    End Sub
End Class
