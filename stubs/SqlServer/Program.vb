' Stands in for SQL Server: the entry point, "SqlServer.exe [port] [data folder]", listening on 127.0.0.1.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Text.RegularExpressions

Module Program
    Sub Main(args As String())
        SQLitePCL.raw.SetProvider(New SQLitePCL.SQLite3Provider_e_sqlite3())
        If args.Length >= 4 AndAlso args(0) = "--script" Then RunScript(args) : Return
        Dim port = If(args.Length > 0, CInt(args(0)), 1433)
        Dim dir = If(args.Length > 1, args(1), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"))
        Server.Start(IO.Path.GetFullPath(dir))
        Dim l As New TcpListener(IPAddress.Loopback, port)
        l.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        l.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1," & port & ", data in " & Server.DataDir)
        Accept(l)
    End Sub

    Sub Accept(l As TcpListener)
        Do
            Dim c As TcpClient
            Try
                c = l.AcceptTcpClient()
            Catch ex As SocketException ' the listener closed as the process ends
                Return
            End Try
            c.NoDelay = True
            Dim conn As New TdsConnection(c)
            Dim th As New Thread(AddressOf conn.Run) With {.IsBackground = True}
            th.Start()
        Loop
    End Sub

    ''' <summary>"SqlServer.exe --script [data folder] [catalog] [file.sql] [backup file]": runs the script, split by GO lines,
    ''' into the catalog (made when missing) and, when a backup file is named, backs the catalog up to it; then exits.</summary>
    Sub RunScript(args As String())
        Server.Start(IO.Path.GetFullPath(args(1)))
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim th As New Thread(Sub() Accept(l)) With {.IsBackground = True}
        th.Start()
        Dim db = args(2)
        Using c As New SqlClient.SqlConnection("Data Source=127.0.0.1," & CType(l.LocalEndpoint, IPEndPoint).Port & ";Initial Catalog=master;User ID=sa;Password=sa;Pooling=false")
            c.Open()
            If Not Server.DbExists(db) Then Call New SqlClient.SqlCommand("CREATE DATABASE [" & db & "]", c).ExecuteNonQuery()
            c.ChangeDatabase(db)
            For Each part In Regex.Split(IO.File.ReadAllText(args(3)), "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                If part.Trim <> "" Then Call New SqlClient.SqlCommand(part, c) With {.CommandTimeout = 0}.ExecuteNonQuery()
            Next
            c.ChangeDatabase("master")
            If args.Length > 4 Then Call New SqlClient.SqlCommand("BACKUP DATABASE [" & db & "] TO DISK = N'" & IO.Path.GetFullPath(args(4)).Replace("'", "''") & "'", c).ExecuteNonQuery()
        End Using
        l.Stop() : th.Join() ' no thread left in a socket call as the process ends
    End Sub
End Module
