Imports NUnit.Framework
Imports HisabSys

' WinForms code of Hisab runs on a single-threaded apartment, as in the program.
<Assembly: NUnit.Framework.Apartment(System.Threading.ApartmentState.STA)>

''' <summary>A company made from the template and opened as a user does it: Company > Open, frmOPENCO answered with
''' the new company, OK to the messages on the way; deleted after.</summary>
Friend Class TestCompany
    Friend Shared Function Open(name As String) As String
        ' the install folder holds the program's files, as oLIB.Versions reads HisabSys.dll there
        IO.File.Copy(GetType(HisabSys.oLIB).Assembly.Location, IO.Path.Combine(SqlServerStandIn.Home, "HisabSys.dll"), True)
        DbTests.UseCatalog("hisab")
        NUnit.Framework.Assert.IsTrue(HisabSys.SystemData.Master.IsValidCompanyTableSure)
        Dim co = HisabSys.SystemData.Company.Master.CreateNewCompanyThermo(name, New Date(2024, 4, 1))
        NUnit.Framework.Assert.IsNotEmpty(co)
        OpenAgain(co)
        Return co
    End Function

    ''' <summary>Company > Open, frmOPENCO answered with the company.</summary>
    Friend Shared Sub OpenAgain(co As String)
        Dim failed = FormsTests.WithWatch(Sub() HisabSys.SystemData.Company.Dialogs.CompanyOpen(), New HashSet(Of Form)({HisabSys.SystemData.Master.MainForm}),
                               Function(f)
                                   If f.GetType.Name = "frmMSG" Then ' e.g. the catalog update from the backup on the first open
                                       f.ClickLater("btnOK")
                                       Return True
                                   End If
                                   If f.GetType.Name <> "frmOPENCO" Then Return False
                                   Dim lv = CType(f.Controls.Find("lstViewCO1", True)(0), ListView)
                                   lv.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text.Trim = co).Selected = True
                                   f.ClickLater("btnOK1")
                                   Return True
                               End Function)
        NUnit.Framework.Assert.IsEmpty(failed, String.Join(vbLf, failed))
        NUnit.Framework.Assert.AreEqual(co, HisabSys.SystemData.Company.Master.CurCode)
    End Sub

    Friend Shared Sub Delete(co As String)
        If String.IsNullOrEmpty(co) Then Return
        ' the delete's progress window takes the main window as its owner: a fixture's own main window is gone by now
        If HisabSys.SystemData.Master.MainForm IsNot Nothing AndAlso HisabSys.SystemData.Master.MainForm.IsDisposed Then HisabSys.SystemData.Master.SetMainForm(New Form)
        HisabSys.SystemData.Company.Master.Co_Close()
        DbTests.UseCatalog("hisab")
        NUnit.Framework.Assert.IsTrue(HisabSys.SystemData.Company.Master.del(co, True))
        ' the program asks once per run whether any company exists (frmSystemDataView did, with this one present)
        GetType(HisabSys.SystemData.Company.Status).GetField("isAnyCompanyPresent_v", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, False)
    End Sub
End Class

''' <summary>The program as Sub Main (ModuleMain1) and the start (Config.Init) set it up, around a test company; Close
''' undoes it.</summary>
Friend Class TestMain
    Private Shared Culture As Globalization.CultureInfo
    Private Const Hidden = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static

    ''' <summary>The start's culture (by default India's: dates day first, as the date boxes write and read them), Sub
    ''' Main's handlers of the company's options and (byUser) the user's rights, and the company opened.</summary>
    Friend Shared Function Open(name As String, Optional setCulture As Action = Nothing, Optional byUser As Boolean = True) As String
        Culture = Threading.Thread.CurrentThread.CurrentCulture
        If setCulture Is Nothing Then Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-IN") Else setCulture()
        If byUser Then AddHandler SystemEvents.UserChanged, AddressOf HisabGST.LocalUsrRole.ResetByUser
        AddHandler SystemEvents.CompanyCodeChanged, AddressOf HisabGST.LocalUsrRole.ResetByCompanyChanged
        Return TestCompany.Open(name)
    End Function

    ''' <summary>The main window as Sub Main sets it up (with wall, its wall colours and wallpaper), shown; the failures.</summary>
    Friend Shared Function Show(main As Form, Optional wall As Boolean = True) As List(Of String)
        Dim bar = main.Controls.OfType(Of StatusStrip).First(), L = Function(n As String) CType(bar.Items(n), ToolStripStatusLabel)
        SystemData.HisabStatusBar.Config(L("StatBarLabel_Status"), L("StatBarLabel_DefaDt"), L("StatBarLabel_CO_CODE"), L("StatBarLabel_CO_NM"), L("StatBarLabel_CO_PERIOD"))
        SystemData.HisabStatusBar.ConfigUsrDesc(L("StatBarLabel_UsrDesc"))
        SystemData.HisabStatusBar.ConfigDbfDesc(L("StatBarLabel_ACCESS_MODE"))
        SystemData.MainForm.SetStripStatus(bar)
        SystemData.MainForm.SetStripMenu(CType(main.Controls("My_MenuStrip"), MenuStrip))
        SystemData.Master.SetMainForm(main)
        If wall Then SystemData.MainForm.WallColorsOn = True : SystemData.MainForm.WallpaperOn = True
        Return FormsTests.WithWatch(AddressOf main.Show, New HashSet(Of Form)({main}), Nothing)
    End Function

    ''' <summary>The start's login (Config.Init.Submit): the user table, then SupportLogin, which asks for the user: admin.</summary>
    Friend Shared Sub LogIn()
        GetType(SystemData.Master).GetMethod("ReadyUserData", Hidden).Invoke(Nothing, Nothing)
        Assert.IsTrue(SystemData.Master.IsValidUserTableSure) ' master's user table with its admin, as the start makes it
        Dim failed = FormsTests.WithWatch(Sub() SupportLogin(True), New HashSet(Of Form)({SystemData.Master.MainForm}), Function(f) f.GetType.Name = "frmLOGIN" AndAlso Admin(f))
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
        Assert.IsTrue(SystemData.User.Role.IsAdminUsr)
    End Sub

    ''' <summary>The login window (frmLOGIN) answered as admin of group System; True.</summary>
    Friend Shared Function Admin(f As Form) As Boolean
        f.Controls.Find("txtUSR_NM1", True)(0).Text = "admin"
        CType(f.Controls.Find("cboGRP1", True)(0), ComboBox).SelectedIndex = 1 ' System
        f.Controls.Find("txtPWD1", True)(0).Text = "<admin-password>" ' the admin row the start writes (oSQL.DDL.InsertAdminUser55)
        f.ClickLater("btnOK1")
        Return True
    End Function

    Private Shared Sub SupportLogin(b As Boolean)
        GetType(SystemData.Options).GetProperties(Hidden).First(Function(p) p.Name = "SupportLogin").SetValue(Nothing, b, {"<security-code>"})
    End Sub

    ''' <summary>Sub Main's company options (ModuleMain1.oOPTION1).</summary>
    Friend Shared Function Options() As HisabGST.oOption
        Return CType(GetType(HisabGST.aMDIParent_SQL).Assembly.GetType("HisabGST.ModuleMain1").GetField("oOPTION1").GetValue(Nothing), HisabGST.oOption)
    End Function

    ''' <summary>All as before Open: no main window, wall colours, login or handlers; the company deleted.</summary>
    Friend Shared Sub Close(co As String, main As Form)
        main?.Dispose()
        SystemData.MainForm.WallColorsOn = False : SystemData.MainForm.WallpaperOn = False
        GetType(SystemData.WallColors).GetField("BackPanel_v", Hidden).SetValue(Nothing, Nothing)
        SystemData.MainForm.SetStripMenu(Nothing)
        SupportLogin(False)
        Dim user = GetType(SystemData.User.Master).GetField("Info_v", Hidden)
        user.SetValue(Nothing, Activator.CreateInstance(user.FieldType)) ' no one logged in, as before the start
        RemoveHandler SystemEvents.UserChanged, AddressOf HisabGST.LocalUsrRole.ResetByUser
        RemoveHandler SystemEvents.CompanyCodeChanged, AddressOf HisabGST.LocalUsrRole.ResetByCompanyChanged
        TestCompany.Delete(co)
        Threading.Thread.CurrentThread.CurrentCulture = Culture
    End Sub
End Class

Friend Module Ui
    ''' <summary>Runs work on the control's UI thread later, as BeginInvoke does. Mono keeps an exception thrown there for
    ''' an EndInvoke that nobody calls; it is handed on to Application.ThreadException, where .NET raises it.</summary>
    <Runtime.CompilerServices.Extension>
    Friend Sub Later(c As Control, work As MethodInvoker)
        c.BeginInvoke(New MethodInvoker(Sub()
                                            Try
                                                work()
                                            Catch ex As Exception
                                                Application.OnThreadException(ex)
                                            End Try
                                        End Sub))
    End Sub

    ''' <summary>Clicks the window's button later, as the user does once the window shows.</summary>
    <Runtime.CompilerServices.Extension>
    Friend Sub ClickLater(f As Form, button As String)
        f.Later(New MethodInvoker(AddressOf CType(f.Controls.Find(button, True)(0), Button).PerformClick))
    End Sub

    ''' <summary>The items of a menu and of all its submenus, each before its own.</summary>
    Friend Function MenuItems(c As ToolStripItemCollection) As IEnumerable(Of ToolStripItem)
        Return c.Cast(Of ToolStripItem).SelectMany(Function(i) If(TypeOf i Is ToolStripMenuItem, MenuItems(CType(i, ToolStripMenuItem).DropDownItems), {}).Prepend(i))
    End Function

    ''' <summary>A message box's text (MessageBoxForm's msgbox_text); Nothing for other windows.</summary>
    Friend Function BoxText(f As Form) As String
        Return CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(f))
    End Function

    ''' <summary>A message box's text, else the texts of a window's controls.</summary>
    Friend Function Shows(f As Form) As String
        Return If(BoxText(f), String.Join(" / ", f.Controls.Cast(Of Control).SelectMany(Function(c) c.Controls.Cast(Of Control).Append(c)).Select(Function(c) c.Text).Where(Function(x) x <> "")))
    End Function
End Module
