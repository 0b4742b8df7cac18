Imports NUnit.Framework
Imports HisabSys

' The program's start as a user meets it on a new install, against the SQL Server stand-in of SqlServerStandIn:
' HisabGST's Sub Main (LocalUsrRole handlers, status bar, aMDIParent_SQL as main form) and MainSql.Config, then the
' registration window (trial), login, create-company, the main window and its close. A UI-thread timer answers the
' windows, as the user would click them. The start runs once a process (Submit ends in Application.Exit): tests/run
' runs this fixture last, in a process of its own.
<TestFixture>
Public Class StartTests
    Private Const Sec As String = "<security-code>" ' the program's start code (HisabGstES.MainSql)

    Private Shared Function Find(f As Form, name As String) As Control
        Return f.Controls.Find(name, True).FirstOrDefault()
    End Function

    Private Shared Function Handlers(evt As String) As String
        Dim d = CType(GetType(SystemEvents).GetField(evt & "Event", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing), [Delegate])
        Return String.Join(",", d.GetInvocationList().Select(Function(h) h.Method.DeclaringType.Name & "." & h.Method.Name))
    End Function

    <Test>
    Public Sub RealStartRunsInTrialCreatesCompanyAndShowsMainWindow()
        ' a new install: no company yet (the process's own stand-in data); no trial record of the product (see hadTrial)
        Dim hadTrial = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Hisab GST") IsNot Nothing
        Dim seen As New List(Of String), events As New List(Of String), answered As New HashSet(Of Form)
        Dim trialLeft = "", title = "", menus = "", status = "", catalog = "", wall = False, moved = False
        AddHandler SystemEvents.UserChanged, Sub() events.Add("UserChanged")
        AddHandler SystemEvents.AfterCreateCompany, Sub() events.Add("AfterCreateCompany")
        AddHandler SystemEvents.CompanyCodeChanged, Sub() events.Add("CompanyCodeChanged")
        AddHandler SystemEvents.BeforeCloseCompany, Sub() events.Add("BeforeCloseCompany")
        Dim clock = Stopwatch.StartNew()
        Dim t As New Timer With {.Interval = 250}
        AddHandler t.Tick,
            Sub()
                If Not moved Then
                    ' HisabHome is the runner's folder here: the data location (DevMediaLOC, as MainSql.Config's
                    ' SetProductName sets it) becomes the fixture's install folder before anything is kept there
                    SystemData.Master.InitProductName(Sec, SqlServerStandIn.Home & "\", SystemData.Master.ProductName)
                    moved = True
                End If
                For Each f In Application.OpenForms.Cast(Of Form).ToList()
                    If Not f.Visible OrElse answered.Contains(f) Then Continue For
                    Select Case f.GetType.Name
                        Case "frmHISLOCK"
                            trialLeft = Find(f, "lblAmtRemain").Text
                            seen.Add("frmHISLOCK " & Find(f, "cmdTrial1").Text) : f.ClickLater("cmdTrial1")
                        Case "frmMsgSplash"
                            seen.Add("splash " & Find(f, "lblMessage").Text.Trim)
                        Case "frmLOGIN"
                            seen.Add("frmLOGIN") : TestMain.Admin(f)
                        Case "frmCREATECO"
                            Find(f, "txtCO_NM1").Text = "Start Test Traders"
                            seen.Add("frmCREATECO") : f.ClickLater("btnAdd")
                        Case "frmMSG"
                            seen.Add("frmMSG " & f.Text) : f.ClickLater("btnOK")
                        Case "frmQUIT"
                            seen.Add("frmQUIT") : f.ClickLater("btnOK")
                        Case "frmGeneralOptions"
                            seen.Add(f.GetType.Name) : f.ClickLater("btnExit")
                        Case "frmBACKUP"
                            seen.Add(f.GetType.Name) : f.Later(New MethodInvoker(AddressOf f.Close))
                        Case "frmErrorBox" ' HisabGST's error box: its Cancel ends the UI thread, so it is closed
                            seen.Add("frmErrorBox " & Find(f, "txtError").Text.Trim & " @ " & String.Join(" < ", Find(f, "txtStack").Text.Split(CChar(vbLf)).Where(Function(l) l.Contains("Hisab")).Take(4).Select(Function(l) l.Trim.Split(" "c)(1)))) : f.Later(New MethodInvoker(AddressOf f.Close))
                        Case "MessageBoxForm"
                            seen.Add("MessageBox " & f.Text & ": " & BoxText(f)) : f.Later(New MethodInvoker(AddressOf f.Close))
                        Case "aMDIParent_SQL"
                            title = f.Text
                            menus = String.Join(",", f.MainMenuStrip.Items.Cast(Of ToolStripItem).Where(Function(i) i.Available).Select(Function(i) i.Text.Replace("&", "")))
                            Dim bar = f.Controls.OfType(Of StatusStrip).First()
                            status = String.Join("|", {"StatBarLabel_CO_CODE", "StatBarLabel_CO_NM", "StatBarLabel_CO_PERIOD", "StatBarLabel_UsrDesc", "StatBarLabel_DefaDt"}.Select(Function(n) bar.Items(n).Text.Trim))
                            wall = f.Controls.OfType(Of HisabSys.Controls.Panel).Any()
                            Using c = DataMaster.oSQL.getNewConnection(eConnString.Bussiness)
                                catalog = c.Database
                            End Using
                            seen.Add("main") : f.Later(New MethodInvoker(AddressOf f.Close))
                        Case Else
                            Continue For
                    End Select
                    answered.Add(f)
                Next
                If clock.Elapsed.TotalSeconds > 120 Then ' each tick after, so that no window is left waiting
                    seen.Add("timeout")
                    For Each f In Application.OpenForms.Cast(Of Form).ToList() : f.Dispose() : Next
                End If
            End Sub
        t.Start()
        Try
            GetType(HisabGST.aMDIParent_SQL).Assembly.GetType("HisabGST.ModuleMain1").GetMethod("Main", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).Invoke(Nothing, Nothing)
        Finally
            t.Stop()
            If Not hadTrial Then ' leave no trial record of this run behind
                Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\Hisab GST", False)
                IO.File.Delete(IO.Path.Combine(Application.UserAppDataPath, "Hisab GST.hspl"))
            End If
        End Try
        Dim trace = String.Join(" | ", seen)
        Assert.IsFalse(hadTrial, "this machine already holds a trial record of Hisab GST (HKCU\Software\Hisab GST): not a new install")
        Assert.AreEqual({"frmHISLOCK Close", "splash The software is in trial.", "frmLOGIN", "frmCREATECO", "frmMSG CREATE NEW COMPANY",
                         "frmMSG CREATE NEW COMPANY [001]", "frmGeneralOptions", "main", "frmQUIT"}, seen.ToArray(), trace)
        Assert.AreEqual(eAuthoRegStatus.Trial, Authentication.Master.ActivationStatus)
        Assert.AreEqual("0", trialLeft) ' HisabKeyGen's window shows 0 and "Close" for any status but Free (oHis_Lock.customRegWin)
        Assert.AreEqual("Hisab GST 3.0", title)
        Assert.AreEqual("System,Entry-level,Print-level,List-tables,Utility", menus) ' View-level and For me are hidden in the designer
        ' the period as PeriodStruct.Period writes it: short dates of the Hisab culture (dd/MM/yy, en-IN's "-")
        Dim period = New Date(Now.Year, 4, 1).ToString("dd-MM-yy") & " To " & New Date(Now.Year + 1, 3, 31).ToString("dd-MM-yy")
        Assert.AreEqual("001|Start Test Traders|" & period & "|System / admin|" & Now.ToString("dd-MM-yyyy"), status)
        Assert.AreEqual("hisab001", catalog)
        Assert.IsTrue(wall, "wallpaper colours panel")
        Assert.AreEqual("", SystemData.Company.Master.CurCode)
        Assert.AreEqual({"UserChanged", "CompanyCodeChanged", "AfterCreateCompany", "CompanyCodeChanged", "BeforeCloseCompany",
                         "CompanyCodeChanged", "CompanyCodeChanged"}, events.ToArray(), trace)
        ' Sub Main's handlers ran with them (after the test's own; any error of theirs would show an error box)
        Assert.AreEqual("LocalUsrRole.ResetByUser LocalUsrRole.ResetByCompanyChanged LocalUsrRole.CompanyOptionOpen LocalUsrRole.OpenBackup oCoDelete.DelBaks",
                        String.Join(" ", {"UserChanged", "CompanyCodeChanged", "AfterCreateCompany", "BeforeCloseCompany", "AfterCompanyDeleted"}.Select(Function(n) Handlers(n).Split(","c).Last())))
    End Sub

End Class

