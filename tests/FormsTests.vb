Imports NUnit.Framework
Imports HisabSys

''' <summary>Builds, shows and closes every form class of a part, as the program does with each window it opens, with
''' the program's data on the SQL Server stand-in and a company open. A UI-thread timer records any other window that
''' opens meanwhile (an error or message box) as a failure and closes it, so the run never waits for a click.</summary>
<TestFixture>
Public Class FormsTests
    Private Shared Co As String

    <OneTimeSetUp>
    Public Sub OpenCompany()
        Co = TestCompany.Open("Forms Test Traders")
    End Sub

    <OneTimeTearDown>
    Public Sub DeleteCompany()
        TestCompany.Delete(Co) : Co = Nothing
    End Sub

    ''' <summary>Runs work on the UI thread while a timer answers the windows that <paramref name="answer"/> knows and
    ''' records every other window that opens beside <paramref name="own"/>, and each exception the message loop reports.
    ''' HisabSys's own handler (MyError, an error window) is set aside meanwhile: under Mono a second exception while that
    ''' window is open ends the process. After <paramref name="seconds"/> the watch records "timeout" and closes the windows
    ''' left, and hides the main window where the work shows it modally (the start's), so that the work always returns.</summary>
    Friend Shared Function WithWatch(work As Action, own As HashSet(Of Form), answer As Func(Of Form, Boolean), Optional seconds As Integer = 120) As List(Of String)
        Dim failed As New List(Of String), seen As New HashSet(Of Form)(If(own, New HashSet(Of Form)))
        Dim onError As Threading.ThreadExceptionEventHandler = Sub(s, e) failed.Add(Describe(e.Exception))
        Dim myError = CType([Delegate].CreateDelegate(GetType(Threading.ThreadExceptionEventHandler), GetType(oLIB).Assembly.GetType("HisabSys.MyError"), "MYThreadHandler"), Threading.ThreadExceptionEventHandler)
        For i = 1 To 20 : RemoveHandler Application.ThreadException, myError : Next
        Dim t As New Timer With {.Interval = 200}, clock = Stopwatch.StartNew()
        AddHandler t.Tick,
            Sub()
                If clock.Elapsed.TotalSeconds > seconds Then
                    ' the top window is closed, one a tick, so that each modal loop under it ends in turn (under Mono the loop
                    ' of a disposed modal form never ends)
                    If Not failed.Contains("timeout") Then failed.Add("timeout")
                    Dim top = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Visible AndAlso (Not x.IsMdiContainer OrElse x.Modal) AndAlso (own Is Nothing OrElse Not own.Contains(x)))
                    If top IsNot Nothing AndAlso top.IsMdiContainer Then
                        top.Hide() ' the start's main window asks before it closes, which this tick can't answer from inside its Close
                    ElseIf top IsNot Nothing Then
                        top.Close() : If top.Visible Then top.Hide() ' a close that the form refuses
                    End If
                    Return
                End If
                For Each f In Application.OpenForms.Cast(Of Form).ToList()
                    If Not f.Visible OrElse seen.Contains(f) OrElse (own IsNot Nothing AndAlso own.Contains(f)) Then Continue For
                    seen.Add(f)
                    If f.GetType.Name = "ThermoForm" Then Continue For ' the program's own progress window, seen when the work is slow
                    If answer IsNot Nothing AndAlso answer(f) Then Continue For
                    failed.Add("window " & f.GetType.Name & " '" & f.Text & "': " & Shows(f))
                    f.Later(New MethodInvoker(AddressOf f.Close))
                Next
            End Sub
        AddHandler Application.ThreadException, onError
        t.Start()
        Try
            work()
        Catch ex As Exception
            failed.Add(Describe(If(ex.InnerException, ex)))
        Finally
            t.Stop()
            RemoveHandler Application.ThreadException, onError
            AddHandler Application.ThreadException, myError
        End Try
        Return failed
    End Function

    ' Message boxes that a form shows by design when it is opened and closed with no entry made.
    Private Shared ReadOnly Expected As New Dictionary(Of String, String) From {
        {"HisabGST.CustomerGSTN", "1"}, ' Load shows the row count of its order list
        {"HisabGST.frmPOMedicineWholesale", "Select Supplier"}} ' the supplier box's Validating, as it loses focus on Close

    ' Forms that are not shown here, each with why: most only ever open from their caller, with its data.
    Private Shared ReadOnly NotShown As New Dictionary(Of String, String) From {
        {"HisabSys.frmConfig", "previews the main window's wall panel (WallColors.BackPanel)"},
        {"HisabSys.frmPRINT_PREVIEW", "PrintBase.CustomPreviewer hands it the document and PgSettings"},
        {"HisabSys.frmLOOKList", "tLOOKList hands it its SQL"},
        {"HisabSys.frmListBrow", "tListBrow hands it its SQL"},
        {"HisabSys.frmSEARCH_List", "tSEARCH_List hands it the table and fields (the defaults name a table of no catalog)"},
        {"HisabGST.frmGeneralOptions", "previews the main window's wall panel (OptionsTests opens it from the menu)"},
        {"HisabGST.BatchSearchDetails", "frmBatchSearchNew hands it the item (myHID)"},
        {"HisabGST.TaxDetails", "its caller hands it the tax row"},
        {"HisabGST.frmAnalysisReport", "frmAnalysisReports hands it its query"},
        {"HisabGST.UserPrivilege", "reads the start's user table (MenuTests opens it from the menu, logged in)"},
        {"HisabGST.frmUserPrivilege", "no code opens it (a twin of UserPrivilege)"},
        {"HisabGST.frmFileBank", "no code opens it (no FileBank table)"},
        {"HisabGST.VersionInformation", "reads HisabGST.exe beside the running exe, here the test runner"}}

    Private Shared Function Describe(ex As Exception) As String
        Return ex.GetType.Name & " " & ex.Message & " @ " & String.Join(" | ", ex.StackTrace.Split(ChrW(10)).Select(Function(l) l.Trim).Where(Function(l) Not l.StartsWith("at Microsoft.VisualBasic.CompilerServices") AndAlso Not l.StartsWith("at (wrapper")).Take(4))
    End Function

    ''' <summary>The form classes of a part.</summary>
    Private Shared Function FormsOf(part As Reflection.Assembly) As IEnumerable(Of Type)
        Return part.GetTypes().Where(Function(t) Not t.IsAbstract AndAlso GetType(Form).IsAssignableFrom(t))
    End Function

    ''' <summary>Builds each form class of a part (its designer code reads its resources) and disposes of it unshown. A form
    ''' that its part builds only with arguments (a print preview, a thermometer) gets True for each switch, so that it
    ''' reads every image it can.</summary>
    <TestCase(GetType(HisabSys.oLIB)), TestCase(GetType(HisabSAP.Reports)), TestCase(GetType(HisabGST.aMDIParent_SQL))>
    Public Sub EachFormOfPartIsBuilt(ofPart As Type)
        Dim failed As New List(Of String)
        For Each t In FormsOf(ofPart.Assembly)
            Dim c = t.GetConstructors(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).OrderBy(Function(x) x.GetParameters.Length).First()
            failed.AddRange(WithWatch(Sub() CType(c.Invoke(c.GetParameters.Select(Function(p) If(p.ParameterType Is GetType(Boolean), CObj(True), Nothing)).ToArray()), Form).Dispose(), Nothing, Nothing).Select(Function(e) t.FullName & ": " & e))
        Next
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
    End Sub

    Friend Shared Function ShowEachForm(part As Reflection.Assembly) As List(Of String)
        Dim failed As New List(Of String)
        For Each t As Type In FormsOf(part).Where(Function(x) x.GetConstructor(Type.EmptyTypes) IsNot Nothing AndAlso Not NotShown.ContainsKey(x.FullName))
            Dim own As New HashSet(Of Form)
            failed.AddRange(WithWatch(
                Sub()
                    Using f As Form = CType(Activator.CreateInstance(t), Form)
                        own.Add(f)
                        f.Show()
                        Dim clock = Stopwatch.StartNew()
                        Do While clock.ElapsedMilliseconds < 300 : Application.DoEvents() : Loop
                        f.Close()
                        clock.Restart()
                        Do ' a background job the form started (oLIB.IsThreadedSysAlive) would hold the main window open
                            Application.DoEvents()
                        Loop While oLIB.IsThreadedSysAlive AndAlso clock.ElapsedMilliseconds < 20000
                        If oLIB.IsThreadedSysAlive Then Throw New TimeoutException("background job still running after Close")
                    End Using
                End Sub, own, Function(w) Expected.ContainsKey(t.FullName) AndAlso Shows(w) = Expected(t.FullName) AndAlso w.BeginInvoke(New MethodInvoker(AddressOf w.Close)) IsNot Nothing).Select(Function(e) t.FullName & ": " & e))
        Next
        Return failed
    End Function

    <Test>
    Public Sub EachFormOfHisabSysIsBuiltAndShown()
        Dim failed As List(Of String) = ShowEachForm(GetType(HisabSys.oLIB).Assembly)
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
    End Sub

    <Test>
    Public Sub EachFormOfHisabSAPIsBuiltAndShown()
        Dim failed As List(Of String) = ShowEachForm(GetType(HisabSAP.Reports).Assembly)
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
    End Sub

    <Test>
    Public Sub EachFormOfHisabGSTIsBuiltAndShown()
        Dim failed As List(Of String) = ShowEachForm(GetType(HisabGST.aMDIParent_SQL).Assembly)
        Assert.IsEmpty(failed, String.Join(vbLf, failed))
    End Sub

End Class
