' Stands in for SQL Server: the entry point, "SqlServer.exe [port] [data folder]", listening on 127.0.0.1.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program
    Sub Main(args As String())
        Dim port = If(args.Length > 0, CInt(args(0)), 1433)
        Dim dir = If(args.Length > 1, args(1), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"))
        SQLitePCL.raw.SetProvider(New SQLitePCL.SQLite3Provider_e_sqlite3())
        Server.Start(IO.Path.GetFullPath(dir))
        Dim l As New TcpListener(IPAddress.Loopback, port)
        l.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        l.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1," & port & ", data in " & Server.DataDir)
        Do
            Dim c = l.AcceptTcpClient()
            c.NoDelay = True
            Dim conn As New TdsConnection(c)
            Dim th As New Thread(AddressOf conn.Run) With {.IsBackground = True}
            th.Start()
        Loop
    End Sub
End Module
