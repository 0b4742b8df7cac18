' Test helper (no tests): for the whole run, starts the SQL Server stand-in (stubs/SqlServer) on port HISAB_SQL_PORT
' (default 1433) with a fresh data folder that holds the template catalog hisab (made from hisab.sql) and master.sql,
' and makes a fresh install folder, with DATA\hisab.bak and BIN\, the current directory before HisabSys is touched
' (under Mono, HisabHome is the current directory).
Imports System.IO
Imports NUnit.Framework

<SetUpFixture>
Public Class SqlServerStandIn
    Public Shared ReadOnly Port As Integer = CInt(If(Environment.GetEnvironmentVariable("HISAB_SQL_PORT"), "1433"))
    Public Shared Root, Home, DataDir As String
    Private Shared Server As Process, Tmp, OldDir As String

    <OneTimeSetUp>
    Public Sub StartServer()
        Root = TestContext.CurrentContext.TestDirectory
        Do Until Root Is Nothing OrElse Directory.Exists(Path.Combine(Root, "stubs", "SqlServer"))
            Root = Path.GetDirectoryName(Root)
        Loop
        If Root Is Nothing Then Root = Environment.CurrentDirectory
        Dim exe = Path.Combine(TestContext.CurrentContext.TestDirectory, "SqlServer.exe")
        If Not File.Exists(exe) Then exe = Path.Combine(Root, "stubs", "SqlServer", "bin", "Debug", "SqlServer.exe")
        Tmp = Path.Combine(Path.GetTempPath(), "hisab-tests-" & Process.GetCurrentProcess().Id)
        Home = Path.Combine(Tmp, "hisab") : DataDir = Path.Combine(Tmp, "sql")
        Directory.CreateDirectory(Path.Combine(Home, "DATA")) : Directory.CreateDirectory(Path.Combine(Home, "BIN"))
        If Port <> 1433 Then File.WriteAllText(Path.Combine(Home, "tcpip.txt"), "127.0.0.1," & Port)
        ' as the start script does: the template catalog and its backup, then master's own tables
        RunStandIn(exe, "--script", DataDir, "hisab", Path.Combine(Root, "002_HisabGST", "src", "Data", "hisab.sql"), Path.Combine(Home, "DATA", "hisab.bak"))
        RunStandIn(exe, "--script", DataDir, "master", Path.Combine(Root, "003_HisabSys", "src", "Data", "master.sql"))
        ' the server ends with this process: its shell waits on our stdin and stops it when the pipe closes
        Server = Process.Start(New ProcessStartInfo("bash", "-c 'mono ""$0"" $1 ""$2"" & read; kill $!' " & Quote(exe, Port.ToString, DataDir)) With
                               {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardInput = True})
        Dim ready = Server.StandardOutput.ReadLineAsync()
        If Not ready.Wait(30000) OrElse ready.Result Is Nothing OrElse Not ready.Result.StartsWith("SQL Server stand-in listening") Then
            StopServer() : Assert.Fail("SQL Server stand-in did not start on port " & Port)
        End If
        OldDir = Environment.CurrentDirectory
        Environment.CurrentDirectory = Home
    End Sub

    <OneTimeTearDown>
    Public Sub StopServer()
        Data.SqlClient.SqlConnection.ClearAllPools() : Application.Exit()
        If Server IsNot Nothing AndAlso Not Server.HasExited Then Server.StandardInput.Close() : Server.WaitForExit()
        If OldDir IsNot Nothing Then Environment.CurrentDirectory = OldDir
        Try : Directory.Delete(Tmp, True) : Catch : End Try
    End Sub

    Private Shared Sub RunStandIn(exe As String, ParamArray args As String())
        Dim p = Process.Start(New ProcessStartInfo("mono", Quote(exe) & " " & Quote(args)) With {.UseShellExecute = False, .RedirectStandardError = True})
        Dim err = p.StandardError.ReadToEnd()
        p.WaitForExit()
        If p.ExitCode <> 0 Then Assert.Fail("SqlServer.exe " & String.Join(" ", args) & ": " & err)
    End Sub

    Private Shared Function Quote(ParamArray a As String()) As String
        Return String.Join(" ", a.Select(Function(s) """" & s & """"))
    End Function
End Class
