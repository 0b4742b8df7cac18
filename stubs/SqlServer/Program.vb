' Stands in for SQL Server: entry point of the stand-in server (port and data folder on the command line).
Imports Microsoft.Data.Sqlite
    Module Program
        Sub Main(args As String())
            SQLitePCL.raw.SetProvider(New SQLitePCL.SQLite3Provider_e_sqlite3())
            Using c As New SqliteConnection("Data Source=:memory:")
                c.Open()
                Dim cmd = c.CreateCommand() : cmd.CommandText = "select sqlite_version()"
                Console.WriteLine(cmd.ExecuteScalar())
            End Using
        End Sub
    End Module
