Imports NUnit.Framework
Imports HisabSys

' The program's start as a user meets it on a new install, against the SQL Server stand-in of SqlServerStandIn:
' registration window (trial), login, create-company, main window, close. A UI-thread timer answers the windows the
' start opens, as the user would click them. Submit ends in Application.Exit, so this fixture runs last (by name).
<TestFixture>
Public Class StartTests
    Private Const Sec As String = "<security-code>" ' the program's start code (HisabGstES.MainSql)

    Private Shared Function Find(f As Form, name As String) As Control
        Return f.Controls.Find(name, True).FirstOrDefault()
    End Function

    Private Shared Sub Click(f As Form, name As String)
        Dim b = CType(Find(f, name), Button)
        f.BeginInvoke(New MethodInvoker(AddressOf b.PerformClick))
    End Sub

    <Test>
    Public Sub NewInstallRunsInTrialLogsInCreatesCompanyAndShowsMainForm()
        ' a new install: no company yet, and a product name that has no trial record on this machine
        Dim master = DataMaster.oSQL.mkConnString("master", SystemData.Master.LoginNm, SystemData.Master.LoginPwd(Sec))
        If DataMaster.oSQL.IsTableExist5("company", master) Then DataMaster.oSQL.Run.NonQuery("DELETE FROM company", master)
        Dim product = "Hisab GST test " & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim seen As New List(Of String), events As New List(Of String), answered As New HashSet(Of Form)
        Dim coCode = "", coName = "", catalog = "", trialLeft = ""
        Dim main As New Form With {.Text = "Hisab GST"}
        AddHandler SystemEvents.UserChanged, Sub() events.Add("UserChanged")
        AddHandler SystemEvents.AfterCreateCompany, Sub() events.Add("AfterCreateCompany")
        AddHandler SystemEvents.CompanyCodeChanged, Sub() events.Add("CompanyCodeChanged")
        AddHandler SystemEvents.BeforeCloseCompany, Sub() events.Add("BeforeCloseCompany")
        Dim clock = Stopwatch.StartNew()
        Dim t As New Timer With {.Interval = 250}
        AddHandler t.Tick,
            Sub()
                For Each f In Application.OpenForms.Cast(Of Form).ToList()
                    If Not f.Visible OrElse answered.Contains(f) Then Continue For
                    Select Case f.GetType.Name
                        Case "frmHISLOCK"
                            trialLeft = Find(f, "lblAmtRemain").Text
                            seen.Add("frmHISLOCK " & Find(f, "cmdTrial1").Text) : Click(f, "cmdTrial1")
                        Case "frmMsgSplash"
                            seen.Add("splash " & Find(f, "lblMessage").Text.Trim)
                        Case "frmLOGIN"
                            Find(f, "txtUSR_NM1").Text = "admin"
                            CType(Find(f, "cboGRP1"), ComboBox).SelectedIndex = 1 ' System
                            Find(f, "txtPWD1").Text = "<admin-password>" ' the admin row the start writes (oSQL.DDL.InsertAdminUser55)
                            seen.Add("frmLOGIN") : Click(f, "btnOK1")
                        Case "frmCREATECO"
                            Find(f, "txtCO_NM1").Text = "Start Test Traders"
                            seen.Add("frmCREATECO") : Click(f, "btnAdd")
                        Case "frmMSG"
                            seen.Add("frmMSG " & f.Text) : Click(f, "btnOK")
                        Case "MessageBoxForm"
                            Dim text = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(f)
                            seen.Add("MessageBox " & f.Text & ": " & CStr(text)) : f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                        Case "frmQUIT"
                            seen.Add("frmQUIT") : Click(f, "btnOK")
                        Case Else
                            If f IsNot main Then Continue For
                            coCode = SystemData.Company.Master.CurCode
                            coName = SystemData.Company.Master.Info.Name
                            Using c = DataMaster.oSQL.getNewConnection(eConnString.Bussiness)
                                catalog = c.Database
                            End Using
                            seen.Add("main") : f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                    End Select
                    answered.Add(f)
                Next
                If clock.Elapsed.TotalSeconds > 120 Then
                    seen.Add("timeout") : t.Stop()
                    For Each f In Application.OpenForms.Cast(Of Form).ToList() : f.Dispose() : Next
                End If
            End Sub
        t.Start()
        Try
            SystemData.Master.SetMainForm(main)
            ' as MainSql.Config, with the fixture's install folder as the data location (HisabHome is the runner's folder)
            Dim go As New HisabSys.Config.Init(Sec)
            go.SetProductName(SqlServerStandIn.Home & "\", product)
            go.SetAuthentication(eAuthoringMode.HisabKeyGen, "20271231", "<KEY_VALUE>")
            go.SetAppLockData("HisabGSTV1.NET.4.5.2", "PUT-APP-LOCK-PASSWORD-HERE", 56478)
            go.SetSysDatabaseType(eDataBaseTyp.SQLServer)
            go.SetBusinessServer(eDataBaseTyp.SQLServer, "hisab")
            go.Submit(True, True, True)
        Finally
            t.Stop()
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\" & product, False)
            IO.File.Delete(IO.Path.Combine(Application.UserAppDataPath, product & ".hspl"))
        End Try
        Dim trace = String.Join(" | ", seen)
        Assert.AreEqual({"frmHISLOCK Close", "splash The software is in trial.", "frmLOGIN", "frmCREATECO", "frmMSG CREATE NEW COMPANY",
                         "frmMSG CREATE NEW COMPANY [001]", "main", "frmQUIT"}, seen.ToArray(), trace)
        Assert.AreEqual(eAuthoRegStatus.Trial, Authentication.Master.ActivationStatus)
        Assert.AreEqual("0", trialLeft) ' HisabKeyGen's window shows 0 and "Close" for any status but Free (oHis_Lock.customRegWin)
        Assert.AreEqual("001", coCode)
        Assert.AreEqual("Start Test Traders", coName)
        Assert.AreEqual("hisab001", catalog)
        Assert.AreEqual("", SystemData.Company.Master.CurCode)
        Assert.AreEqual({"UserChanged", "CompanyCodeChanged", "AfterCreateCompany", "CompanyCodeChanged", "BeforeCloseCompany",
                         "CompanyCodeChanged", "CompanyCodeChanged"}, events.ToArray(), trace)
    End Sub

End Class
