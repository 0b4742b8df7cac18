' Stands in for SQL Server: databases as SQLite files, sessions, T-SQL batches, control flow, procedures, server commands.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite

''' <summary>The server: data folder, database registry, shared lock.</summary>
Public Class Server
    Public Shared DataDir As String
    Public Shared ReadOnly Lock As New Object
    Public Shared Timestamp As Long = DateTime.UtcNow.Ticks \ 10000
    Public Shared ReadOnly Sessions As New List(Of Session)
    Private Shared NextSpid As Integer = 51

    Public Shared Function NewSpid() As Integer
        NextSpid += 1 : Return NextSpid
    End Function
    Public Shared Function DbFile(name As String) As String
        Return Path.Combine(DataDir, name.ToLowerInvariant & ".sqlite")
    End Function
    Public Shared Function DbExists(name As String) As Boolean
        Return name <> "" AndAlso File.Exists(DbFile(name))
    End Function
    Public Shared Function Open(file1 As String) As SqliteConnection
        Dim c As New SqliteConnection("Data Source=" & file1 & ";Pooling=False")
        c.Open()
        c.CreateCollation("CI", AddressOf CompareCI)
        c.CreateFunction(Of Object)("t_nextts", Function(a) Threading.Interlocked.Increment(Timestamp), False)
        Return c
    End Function
    Public Shared Sub Exec(c As SqliteConnection, sql As String, ParamArray ps As Object())
        Using cmd = c.CreateCommand()
            cmd.CommandText = sql
            For i = 0 To ps.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, ToSqlite(ps(i)))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    Public Shared Function Query(c As SqliteConnection, sql As String, ParamArray ps As Object()) As List(Of Object())
        Dim r As New List(Of Object())
        Using cmd = c.CreateCommand()
            cmd.CommandText = sql
            For i = 0 To ps.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, ToSqlite(ps(i)))
            Next
            Using rd = cmd.ExecuteReader()
                While rd.Read()
                    Dim v(rd.FieldCount - 1) As Object
                    rd.GetValues(v)
                    r.Add(v)
                End While
            End Using
        End Using
        Return r
    End Function

    ''' <summary>The stand-in's own tables inside each database file.</summary>
    Public Shared Sub InitDb(c As SqliteConnection, name As String)
        Exec(c, "CREATE TABLE IF NOT EXISTS __objects(name TEXT PRIMARY KEY COLLATE NOCASE, type TEXT, definition TEXT, created TEXT)")
        Exec(c, "CREATE TABLE IF NOT EXISTS __ident(tbl TEXT PRIMARY KEY COLLATE NOCASE, col TEXT, seed INTEGER, inc INTEGER, last INTEGER)")
        Exec(c, "CREATE TABLE IF NOT EXISTS __dbinfo(key TEXT PRIMARY KEY COLLATE NOCASE, value TEXT)")
        Exec(c, "CREATE TABLE IF NOT EXISTS __users(name TEXT PRIMARY KEY COLLATE NOCASE, login TEXT)")
        Exec(c, "INSERT OR IGNORE INTO __dbinfo VALUES('logical_dat', @p0)", name & "_dat")
        Exec(c, "INSERT OR IGNORE INTO __dbinfo VALUES('logical_log', @p0)", name & "_log")
        Exec(c, "INSERT OR IGNORE INTO __dbinfo VALUES('created', @p0)", DateText(DateTime.Now))
    End Sub
    Public Shared Sub CreateDb(name As String, Optional dat As String = Nothing, Optional log As String = Nothing)
        Using c = Open(DbFile(name))
            InitDb(c, name)
            If dat IsNot Nothing Then Exec(c, "UPDATE __dbinfo SET value=@p0 WHERE key='logical_dat'", dat)
            If log IsNot Nothing Then Exec(c, "UPDATE __dbinfo SET value=@p0 WHERE key='logical_log'", log)
        End Using
        Register(name)
    End Sub
    Public Shared Sub Register(name As String)
        Using m = Open(DbFile("master"))
            Dim id = Query(m, "SELECT id FROM __databases WHERE name=@p0", name)
            If id.Count = 0 Then
                Dim nid = CLng(Query(m, "SELECT IFNULL(MAX(id),4)+1 FROM __databases")(0)(0))
                ' Only master and msdb get SQL Server's fixed ids (1 and 4), and tempdb and model
                ' are never registered, unlike SQL Server, where tempdb (2) and model (3) always
                ' exist; other databases take the highest registered id plus one.
                Select Case name.ToLower
                    Case "master" : nid = 1
                    Case "msdb" : nid = 4
                End Select
                Exec(m, "INSERT INTO __databases(name,id,created,user_access,collation) VALUES(@p0,@p1,@p2,0,'SQL_Latin1_General_CP1_CI_AS')", name, nid, DateText(DateTime.Now))
            End If
        End Using
    End Sub
    Public Shared Sub Start(dir As String)
        DataDir = dir
        Directory.CreateDirectory(dir)
        Using m = Open(DbFile("master"))
            InitDb(m, "master")
            Exec(m, "CREATE TABLE IF NOT EXISTS __databases(name TEXT PRIMARY KEY COLLATE NOCASE, id INTEGER, created TEXT, user_access INTEGER, collation TEXT)")
            Exec(m, "CREATE TABLE IF NOT EXISTS __logins(name TEXT PRIMARY KEY COLLATE NOCASE, password TEXT, default_db TEXT, roles TEXT, created TEXT)")
        End Using
        Register("master")
        If Not DbExists("msdb") Then CreateDb("msdb")
        Register("msdb")
        Using m = Open(DbFile("msdb"))
            Exec(m, "CREATE TABLE IF NOT EXISTS backupset(backup_set_id INTEGER PRIMARY KEY, database_name nvarchar(128) COLLATE CI, name nvarchar(128), backup_start_date datetime, backup_finish_date datetime, physical_device_name nvarchar(260))".Replace("COLLATE CI", "COLLATE NOCASE"))
        End Using
        ' files copied into the folder by hand are databases too
        For Each f In Directory.GetFiles(dir, "*.sqlite")
            Register(Path.GetFileNameWithoutExtension(f))
        Next
    End Sub
    Public Shared Function Databases() As List(Of Object())
        Using m = Open(DbFile("master"))
            Return Query(m, "SELECT name, id, created, user_access, collation FROM __databases ORDER BY id").Where(Function(r) DbExists(CStr(r(0)))).ToList()
        End Using
    End Function
    Public Shared Function DbId(name As String) As Object
        Dim r = Databases().FirstOrDefault(Function(x) CStr(x(0)).Equals(name.Trim("["c, "]"c), StringComparison.OrdinalIgnoreCase))
        Return If(r Is Nothing, Nothing, r(1))
    End Function
    Public Shared Function DbName(id As Integer) As String
        Dim r = Databases().FirstOrDefault(Function(x) CLng(x(1)) = id)
        Return If(r Is Nothing, Nothing, CStr(r(0)))
    End Function
    Public Shared Function DbProperty(db As String, prop As String) As Object
        If Not DbExists(db) Then Return Nothing
        Select Case prop.ToLower
            ' Every property here is a fixed value apart from useraccess, unlike SQL Server's
            ' DATABASEPROPERTYEX, which reports each database's real version, collation, state,
            ' updateability and recovery model; recovery is always SIMPLE in this stub even where
            ' SQL Server would report FULL.
            Case "version" : Return 706L
            Case "collation" : Return "SQL_Latin1_General_CP1_CI_AS"
            Case "status" : Return "ONLINE"
            Case "useraccess"
                Dim r = Databases().First(Function(x) CStr(x(0)).Equals(db, StringComparison.OrdinalIgnoreCase))
                Return {"MULTI_USER", "SINGLE_USER", "RESTRICTED_USER"}(CInt(r(3)))
            Case "updateability" : Return "READ_WRITE"
            Case "recovery" : Return "SIMPLE"
            Case Else : Return Nothing
        End Select
    End Function
    ''' <summary>Maps a Windows path the program writes to this machine's.</summary>
    Public Shared Function MapPath(p As String) As String
        p = p.Trim().Replace("\"c, "/"c)
        If Regex.IsMatch(p, "^[A-Za-z]:") Then p = p.Substring(2)
        While p.Contains("//") : p = p.Replace("//", "/") : End While
        Return p
    End Function
End Class

''' <summary>A parsed statement.</summary>
Public Class Stmt
    Public Kind As String = "sql"   ' sql if while block try
    Public Toks As List(Of Tok)
    Public Cond As List(Of Tok)
    Public Body As New List(Of Stmt)
    Public Then1 As Stmt
    Public Else1 As Stmt
    Public Catch1 As New List(Of Stmt)
End Class

Public Class ReturnSignal
    Inherits Exception
    Public Value As Object
End Class
Public Class BreakSignal
    Inherits Exception
End Class
Public Class ContinueSignal
    Inherits Exception
End Class

''' <summary>A parameter of a stored procedure or function, read from its T-SQL header.</summary>
Public Class ProcParam
    Public Name As String
    Public Type As String
    Public DefaultToks As List(Of Tok)
    Public Output As Boolean
End Class

''' <summary>One login session: current database, variables, SET options, SQLite connection.</summary>
Partial Public Class Session
    Public User As String
    Public Database As String
    Public LoginDatabase As String
    Public Spid As Integer
    Public Conn As SqliteConnection
    Public Vars As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    Public VarTypes As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public LastIdentity As Object
    Public RowCount As Long
    Public ErrorNumber As Integer
    Public ErrorMessage As String
    Public InTran As Boolean
    Public FmtOnly, NoBrowse, NoCount As Boolean
    Private ReadOnly Attached As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Private W As TdsWriter

    Sub New(user As String, pwd As String, db As String)
        SyncLock Server.Lock
            Using m = Server.Open(Server.DbFile("master"))
                ' A login name not yet in __logins is added with the given password and let in,
                ' unlike SQL Server, which rejects a login it does not know with error 18456; only
                ' a known name with a different password fails here.
                Dim r = Server.Query(m, "SELECT password FROM __logins WHERE name=@p0", user)
                If r.Count = 0 Then
                    Server.Exec(m, "INSERT INTO __logins(name,password,default_db,roles,created) VALUES(@p0,@p1,'master','',@p2)", user, pwd, DateText(DateTime.Now))
                ElseIf Not String.Equals(CStr(r(0)(0)), pwd) Then
                    Throw New SqlError(18456, "Login failed for user '" & user & "'.")
                End If
            End Using
            If Not Server.DbExists(db) Then Throw New SqlError(4060, "Cannot open database """ & db & """ requested by the login. The login failed.")
            Me.User = user
            Spid = Server.NewSpid()
            LoginDatabase = Server.DbId(db).ToString
            LoginDatabase = Server.DbName(CInt(LoginDatabase))
            OpenDb(LoginDatabase)
            Server.Sessions.Add(Me)
        End SyncLock
    End Sub

    Private Sub OpenDb(db As String)
        If Conn IsNot Nothing Then Conn.Close()
        Attached.Clear()
        Conn = Server.Open(Server.DbFile(db))
        Database = db
        Server.InitDb(Conn, db)
        SqlFuncs.Register(Conn, Me)
    End Sub

    Public Interrupted As Boolean
    Sub Interrupt()
        Interrupted = True
        Try
            If Conn IsNot Nothing Then SQLitePCL.raw.sqlite3_interrupt(Conn.Handle)
        Catch
        End Try
    End Sub

    Sub Reset()
        SyncLock Server.Lock
            If Not Database.Equals(LoginDatabase, StringComparison.OrdinalIgnoreCase) AndAlso Server.DbExists(LoginDatabase) Then OpenDb(LoginDatabase)
            FmtOnly = False : NoBrowse = False : NoCount = False
            If InTran Then Try : Server.Exec(Conn, "ROLLBACK") : Catch : End Try
            InTran = False
        End SyncLock
    End Sub
    Sub CloseSession()
        SyncLock Server.Lock
            Server.Sessions.Remove(Me)
            If InTran Then Try : Server.Exec(Conn, "ROLLBACK") : Catch : End Try
            If Conn IsNot Nothing Then Conn.Close()
        End SyncLock
    End Sub

    ''' <summary>The SQLite schema that holds a database: main or an attached alias.</summary>
    Public Function SchemaOf(db As String) As String
        If db Is Nothing OrElse db = "" OrElse db.Equals(Database, StringComparison.OrdinalIgnoreCase) Then Return "main"
        If db.Equals("tempdb", StringComparison.OrdinalIgnoreCase) Then Return "temp"
        If Not Attached.Contains(db) Then
            If Not Server.DbExists(db) Then Throw New SqlError(911, "Database '" & db & "' does not exist. Make sure that the name is entered correctly.")
            Server.Exec(Conn, "ATTACH DATABASE @p0 AS """ & db.ToLower & """", Server.DbFile(db))
            Attached.Add(db)
            SqlFuncs.RegisterUserFunctions(Conn, Me, db.ToLower)
        End If
        Return db.ToLower
    End Function
    Private Sub DetachAll(Optional only As String = Nothing)
        For Each a In Attached.ToList()
            If only Is Nothing OrElse a.Equals(only, StringComparison.OrdinalIgnoreCase) Then
                Try : Server.Exec(Conn, "DETACH DATABASE """ & a.ToLower & """") : Catch : End Try
                Attached.Remove(a)
            End If
        Next
    End Sub

    ' ================= entry points =================

    Public Sub RunBatch(sql As String, ps As List(Of RpcParam), w As TdsWriter)
        SyncLock Server.Lock
            Me.W = w
            IdentCache.Clear()
            If Not w.InProc Then Interrupted = False
            Dim saveVars = Vars, saveTypes = VarTypes
            Vars = New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            VarTypes = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            If ps IsNot Nothing Then
                For Each p In ps
                    Vars(p.Name.ToLower) = ToSqlite(p.Value)
                    VarTypes(p.Name.ToLower) = p.Col.Type
                Next
            End If
            Dim failed = False
            Try
                ' Lines holding only GO split the text into separate parts, which SQL Server
                ' itself never does, since GO is a client tool separator and the server reports it
                ' as a syntax error; variables declared in one part stay visible in later parts
                ' here because Vars is replaced once per call.
                For Each part In Regex.Split(sql, "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                    If part.Trim = "" Then Continue For
                    Dim stmts = Parse(Lex(part))
                    RunList(stmts)
                Next
            Catch ex As ReturnSignal
            Catch ex As Exception
                failed = True
                SendError(ex)
            Finally
                If ps IsNot Nothing Then
                    For Each p In ps
                        If p.IsOutput AndAlso Vars.ContainsKey(p.Name.ToLower) Then p.Value = FromSqlite(Vars(p.Name.ToLower))
                    Next
                End If
                Vars = saveVars : VarTypes = saveTypes
            End Try
            If Not w.InProc Then
                ' A transaction still open when a client batch ends is committed here, unlike SQL
                ' Server, where BEGIN TRAN stays open across batches until a COMMIT or ROLLBACK
                ' arrives.
                If InTran Then Try : Server.Exec(Conn, "COMMIT") : Catch : End Try
                InTran = False
                w.Done(If(failed, 2, 0), 0, 0)
            End If
        End SyncLock
    End Sub

    Public Sub RunRpc(name As String, ps As List(Of RpcParam), w As TdsWriter)
        SyncLock Server.Lock
            Me.W = w
            IdentCache.Clear()
            Interrupted = False
            w.InProc = True
            Dim failed = False
            Dim ret As Object = 0L
            Try
                Dim pn = ProcName(name)
                If pn.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                    Dim stmt = CStr(ps(0).Value)
                    Dim rest = ps.Skip(2).ToList()
                    RunBatch(stmt, rest, w)
                Else
                    ret = CallProc(name, ps.Select(Function(p) New KeyValuePair(Of String, RpcParam)(p.Name, p)).ToList())
                End If
            Catch ex As Exception
                failed = True
                SendError(ex)
            End Try
            w.InProc = False
            For i = 0 To ps.Count - 1
                If ps(i).IsOutput Then w.ReturnValue(i, ps(i))
            Next
            If InTran Then Try : Server.Exec(Conn, If(failed, "ROLLBACK", "COMMIT")) : Catch : End Try
            InTran = False
            w.ReturnStatus(CInt(If(ret, 0L)))
            w.Done(If(failed, 2, 0), 0, 0, &HFE)
        End SyncLock
    End Sub

    Private Sub SendError(ex As Exception)
        Dim num = 50000, msg = ex.Message
        If TypeOf ex Is SqlError Then
            num = DirectCast(ex, SqlError).Number
        ElseIf TypeOf ex Is SqliteException Then
            MapSqliteError(msg, num)
        ElseIf TypeOf ex Is BreakSignal OrElse TypeOf ex Is ContinueSignal Then
            Return
        Else
            Console.Error.WriteLine(ex.ToString)
        End If
        W.Message(True, num, 16, msg)
        W.Done(2 Or 1, 0, 0)
    End Sub
    Private Shared Sub MapSqliteError(ByRef msg As String, ByRef num As Integer)
        msg = msg.Replace("SQLite Error 1: ", "").Replace("SQLite Error 19: ", "")
        Dim m = Regex.Match(msg, "no such table: (?:\w+\.)?(.+?)'?\.?$")
        If m.Success Then num = 208 : msg = "Invalid object name '" & m.Groups(1).Value.Trim("'"c) & "'." : Return
        m = Regex.Match(msg, "no such column: (.+?)'?\.?$")
        If m.Success Then num = 207 : msg = "Invalid column name '" & m.Groups(1).Value.Trim("'"c) & "'." : Return
        m = Regex.Match(msg, "UNIQUE constraint failed: (\S+?)'?\.?$")
        If m.Success Then num = 2627 : msg = "Violation of PRIMARY KEY constraint. Cannot insert duplicate key (" & m.Groups(1).Value & ")." : Return
        m = Regex.Match(msg, "NOT NULL constraint failed: (\S+?)'?\.?$")
        If m.Success Then num = 515 : msg = "Cannot insert the value NULL into column '" & m.Groups(1).Value & "'; column does not allow nulls. INSERT fails." : Return
        If msg.Contains("syntax error") Then num = 102
        If msg.Contains("already exists") Then num = 2714
    End Sub

    ' ================= parsing =================

    Private Shared ReadOnly Starts As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "SELECT", "INSERT", "UPDATE", "DELETE", "CREATE", "ALTER", "DROP", "USE", "SET", "DECLARE", "IF", "ELSE", "BEGIN", "END", "WHILE",
        "EXEC", "EXECUTE", "RETURN", "BACKUP", "RESTORE", "DBCC", "KILL", "PRINT", "TRUNCATE", "GRANT", "DENY", "REVOKE", "RAISERROR",
        "THROW", "BREAK", "CONTINUE", "COMMIT", "ROLLBACK", "SAVE", "WAITFOR", "CHECKPOINT"}

    Public Shared Function Split(t As List(Of Tok)) As List(Of List(Of Tok))
        Dim chunks As New List(Of List(Of Tok)), cur As New List(Of Tok)
        Dim depth = 0, caseDepth = 0, hasSource = False, hasSet = False
        Dim i = 0
        While i < t.Count
            Dim x = t(i)
            If x.Kind = TK.Semi AndAlso depth = 0 Then
                If cur.Count > 0 Then chunks.Add(cur)
                cur = New List(Of Tok) : hasSource = False : hasSet = False
                i += 1 : Continue While
            End If
            Dim flush = False
            If depth = 0 AndAlso cur.Count > 0 Then
                Dim first = cur(0).Up
                Dim prev = cur(cur.Count - 1)
                If first = "BEGIN" OrElse first = "END" Then
                    flush = Not (cur.Count = 1 AndAlso x.Is1("TRAN", "TRANSACTION", "TRY", "CATCH", "DISTRIBUTED")) AndAlso Not (first = "BEGIN" AndAlso cur.Count = 2 AndAlso cur(1).Is1("TRAN", "TRANSACTION") AndAlso x.Kind = TK.Word AndAlso Not Starts.Contains(x.Text))
                    If first = "END" AndAlso caseDepth > 0 Then flush = False
                ElseIf first = "ELSE" AndAlso caseDepth = 0 Then
                    flush = True
                ElseIf x.Kind = TK.Word AndAlso Starts.Contains(x.Text) Then
                    flush = True
                    Select Case x.Up
                        Case "SELECT"
                            If prev.Is1("UNION", "ALL", "EXCEPT", "INTERSECT") Then flush = False
                            If first = "INSERT" AndAlso Not hasSource Then flush = False : hasSource = True
                            If first = "DECLARE" AndAlso cur.Any(Function(z) z.Is1("CURSOR")) Then flush = False
                        Case "SET"
                            If first = "UPDATE" AndAlso Not hasSet Then flush = False : hasSet = True
                            If first = "ALTER" Then flush = False
                        Case "UPDATE", "DELETE", "INSERT"
                            If (first = "ALTER" OrElse first = "CREATE" OrElse first = "GRANT") AndAlso (prev.Is1("ON", "FOR", "OF") OrElse prev.Kind = TK.Comma) Then flush = False
                        Case "END", "ELSE"
                            If caseDepth > 0 Then flush = False
                        Case "ROLLBACK"
                            If prev.Is1("WITH") Then flush = False
                        Case "ALTER"
                            If first = "ALTER" AndAlso i + 1 < t.Count AndAlso t(i + 1).Is1("COLUMN") Then flush = False
                        Case "DROP"
                            If first = "ALTER" AndAlso Not (i + 1 < t.Count AndAlso t(i + 1).Is1("DATABASE", "TABLE", "VIEW", "PROC", "PROCEDURE", "FUNCTION", "TRIGGER", "LOGIN", "USER", "SCHEMA", "TYPE")) Then flush = False
                        Case "EXEC", "EXECUTE"
                            If first = "INSERT" OrElse prev.Is1("WITH") Then flush = False
                    End Select
                    If (first = "GRANT" OrElse first = "DENY" OrElse first = "REVOKE") AndAlso x.Is1("SELECT", "INSERT", "UPDATE", "DELETE", "EXEC", "EXECUTE", "ALTER") Then flush = False
                    If first = "INSERT" AndAlso x.Is1("VALUES") Then hasSource = True
                End If
            End If
            If flush Then
                chunks.Add(cur) : cur = New List(Of Tok) : hasSource = False : hasSet = False
            End If
            If x.Is1("VALUES") Then hasSource = True
            cur.Add(x)
            If x.Kind = TK.LP Then depth += 1
            If x.Kind = TK.RP Then depth -= 1
            If x.Is1("CASE") Then caseDepth += 1
            If x.Is1("END") AndAlso caseDepth > 0 AndAlso Not (cur.Count = 1) Then caseDepth -= 1
            ' CREATE/ALTER PROC|FUNCTION|VIEW|TRIGGER take the rest of the batch
            If cur.Count >= 2 AndAlso cur.Count <= 4 AndAlso cur(0).Is1("CREATE", "ALTER") AndAlso cur(cur.Count - 1).Is1("PROC", "PROCEDURE", "FUNCTION", "VIEW", "TRIGGER") Then
                cur.AddRange(t.Skip(i + 1))
                ' drop a trailing ;
                While cur.Count > 0 AndAlso cur(cur.Count - 1).Kind = TK.Semi : cur.RemoveAt(cur.Count - 1) : End While
                chunks.Add(cur) : Return chunks
            End If
            i += 1
        End While
        If cur.Count > 0 Then chunks.Add(cur)
        Return chunks
    End Function

    Public Shared Function Parse(t As List(Of Tok)) As List(Of Stmt)
        Dim chunks = Split(t)
        Dim r As New List(Of Stmt), i = 0
        While i < chunks.Count
            r.Add(ParseStmt(chunks, i))
        End While
        Return r
    End Function
    Private Shared Function ParseStmt(chunks As List(Of List(Of Tok)), ByRef i As Integer) As Stmt
        Dim c = chunks(i)
        Dim s As New Stmt With {.Toks = c}
        Select Case c(0).Up
            Case "IF"
                s.Kind = "if" : s.Cond = c.Skip(1).ToList() : i += 1
                If i < chunks.Count Then s.Then1 = ParseStmt(chunks, i)
                If i < chunks.Count AndAlso chunks(i)(0).Is1("ELSE") AndAlso chunks(i).Count = 1 Then
                    i += 1
                    If i < chunks.Count Then s.Else1 = ParseStmt(chunks, i)
                End If
                Return s
            Case "WHILE"
                s.Kind = "while" : s.Cond = c.Skip(1).ToList() : i += 1
                If i < chunks.Count Then s.Then1 = ParseStmt(chunks, i)
                Return s
            Case "BEGIN"
                If c.Count > 1 AndAlso c(1).Is1("TRAN", "TRANSACTION", "DISTRIBUTED") Then i += 1 : Return s
                Dim isTry = c.Count > 1 AndAlso c(1).Is1("TRY")
                s.Kind = If(isTry, "try", "block") : i += 1
                While i < chunks.Count AndAlso Not chunks(i)(0).Is1("END")
                    s.Body.Add(ParseStmt(chunks, i))
                End While
                i += 1
                If isTry AndAlso i < chunks.Count AndAlso chunks(i)(0).Is1("BEGIN") AndAlso chunks(i).Count > 1 AndAlso chunks(i)(1).Is1("CATCH") Then
                    i += 1
                    While i < chunks.Count AndAlso Not chunks(i)(0).Is1("END")
                        s.Catch1.Add(ParseStmt(chunks, i))
                    End While
                    i += 1
                End If
                Return s
        End Select
        i += 1
        Return s
    End Function

    ' ================= execution =================

    Private Sub RunList(l As List(Of Stmt))
        For Each s In l
            Run(s)
        Next
    End Sub

    Private Sub Run(s As Stmt)
        If Interrupted Then Throw New SqlError(0, "Operation cancelled by user.")
        Select Case s.Kind
            Case "if"
                If Truth(s.Cond) Then
                    If s.Then1 IsNot Nothing Then Run(s.Then1)
                ElseIf s.Else1 IsNot Nothing Then
                    Run(s.Else1)
                End If
            Case "while"
                Dim guard = 0
                While Truth(s.Cond)
                    guard += 1
                    ' After ten million iterations the loop stops silently and the batch goes on,
                    ' unlike SQL Server, which puts no limit on WHILE and only stops on BREAK, a
                    ' false condition or an error.
                    If guard > 10000000 Then Exit While
                    Try
                        If s.Then1 IsNot Nothing Then Run(s.Then1)
                    Catch ex As BreakSignal
                        Exit While
                    Catch ex As ContinueSignal
                    End Try
                End While
            Case "block"
                RunList(s.Body)
            Case "try"
                Try
                    RunList(s.Body)
                Catch ex As Exception When TypeOf ex Is SqlError OrElse TypeOf ex Is SqliteException
                    Dim num = If(TypeOf ex Is SqlError, DirectCast(ex, SqlError).Number, 50000)
                    Dim msg = ex.Message
                    If TypeOf ex Is SqliteException Then MapSqliteError(msg, num)
                    ErrorNumber = num : ErrorMessage = msg
                    RunList(s.Catch1)
                End Try
            Case Else
                RunSimple(s.Toks)
        End Select
    End Sub

    Private Function Truth(cond As List(Of Tok)) As Boolean
        Dim t As New List(Of Tok) From {New Tok(TK.Word, "CASE"), New Tok(TK.Word, "WHEN"), New Tok(TK.LP, "(")}
        t.AddRange(cond)
        t.AddRange({New Tok(TK.RP, ")"), New Tok(TK.Word, "THEN"), New Tok(TK.Num, "1"), New Tok(TK.Word, "ELSE"), New Tok(TK.Num, "0"), New Tok(TK.Word, "END")})
        Return ToLong(Eval(t)) = 1
    End Function

    Public Function Eval(expr As List(Of Tok)) As Object
        Dim t As New List(Of Tok) From {New Tok(TK.Word, "SELECT")}
        t.AddRange(expr)
        Dim r = Query(t)
        If r.Item2.Count = 0 Then Return Nothing
        Return r.Item2(0)(0)
    End Function

    Private Function NewTranslator() As Translator
        Return New Translator With {.CurrentDb = Database}
    End Function

    ''' <summary>Translates a statement, attaches the databases it names, builds the catalog tables it reads.</summary>
    Private Function Prepare(t As List(Of Tok)) As SqliteCommand
        Dim tr = NewTranslator()
        NamesById = Nothing
        Dim sql = tr.Translate(t)
        For Each db In tr.Databases
            SchemaOf(db)
        Next
        For Each c In tr.Catalogs
            Catalog.Build(Me, c)
        Next
        Dim cmd = Conn.CreateCommand()
        cmd.CommandText = sql
        BindVars(cmd, t)
        Return cmd
    End Function
    Private Sub BindVars(cmd As SqliteCommand, t As List(Of Tok))
        Dim seen As New HashSet(Of String)
        For Each x In t
            If x.Kind = TK.Var AndAlso Not x.Text.StartsWith("@@") Then
                Dim k = x.Text.ToLowerInvariant
                If seen.Add(k) Then
                    If Not Vars.ContainsKey(k) Then Throw New SqlError(137, "Must declare the scalar variable """ & x.Text & """.")
                    cmd.Parameters.AddWithValue(k, If(ToSqlite(Vars(k)), DBNull.Value))
                End If
            End If
        Next
    End Sub

    ''' <summary>Runs a query and returns columns and rows.</summary>
    Public Function Query(t As List(Of Tok)) As Tuple(Of List(Of ColInfo), List(Of Object()))
        Using cmd = Prepare(t)
            Try
                Return ReadAll(cmd)
            Catch ex As SqliteException
                Console.Error.WriteLine("sqlite: " & ex.Message & " in: " & cmd.CommandText)
                Throw
            End Try
        End Using
    End Function

    Private Function ReadAll(cmd As SqliteCommand) As Tuple(Of List(Of ColInfo), List(Of Object()))
        Dim cols As New List(Of ColInfo), rows As New List(Of Object())
        Using rd = cmd.ExecuteReader()
            Dim n = rd.FieldCount
            Dim decl(n - 1) As String, baseDb(n - 1) As String, baseTbl(n - 1) As String, baseCol(n - 1) As String
            Dim st = TryCast(HandleProp.GetValue(rd), SQLitePCL.sqlite3_stmt)
            For i = 0 To n - 1
                If st IsNot Nothing Then
                    decl(i) = SQLitePCL.raw.sqlite3_column_decltype(st, i).utf8_to_string()
                    baseDb(i) = SQLitePCL.raw.sqlite3_column_database_name(st, i).utf8_to_string()
                    baseTbl(i) = SQLitePCL.raw.sqlite3_column_table_name(st, i).utf8_to_string()
                    baseCol(i) = SQLitePCL.raw.sqlite3_column_origin_name(st, i).utf8_to_string()
                End If
            Next
            While rd.Read()
                Dim v(n - 1) As Object
                rd.GetValues(v)
                rows.Add(v)
            End While
            For i = 0 To n - 1
                Dim c = Catalog.ParseType(decl(i))
                If c Is Nothing Then c = InferType(rows, i)
                c.Name = rd.GetName(i)
                ' SQLite names a column with no alias by its expression's text, which SQL Server leaves unnamed (a view's named column keeps its name)
                If Not PlainName.IsMatch(c.Name) AndAlso Not cmd.CommandText.Contains("""" & c.Name.Replace("""", """""") & """") AndAlso Literal.Replace(cmd.CommandText, "''").Contains(Literal.Replace(c.Name, "''")) Then c.Name = ""
                If baseTbl(i) IsNot Nothing AndAlso baseCol(i) IsNot Nothing Then
                    c.Identity = IsIdentity(If(baseDb(i), "main"), baseTbl(i), baseCol(i))
                    If NoBrowse OrElse FmtOnly Then
                        Try
                            Dim pk = Server.Query(Conn, "SELECT pk, ""notnull"" FROM pragma_table_info(@p0, @p1) WHERE name=@p2", baseTbl(i), If(baseDb(i), "main"), baseCol(i))
                            If pk.Count > 0 Then c.Key = CLng(pk(0)(0)) > 0 : c.Nullable = CLng(pk(0)(1)) = 0 AndAlso Not c.Key
                        Catch
                        End Try
                    End If
                End If
                cols.Add(c)
            Next
        End Using
        Return Tuple.Create(cols, rows)
    End Function
    Private Shared ReadOnly HandleProp As Reflection.PropertyInfo = GetType(SqliteDataReader).GetProperty("Handle", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)
    Private ReadOnly IdentCache As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private Function IsIdentity(schema As String, tbl As String, col As String) As Boolean
        Dim key = schema & "|" & tbl
        Dim ic As String = Nothing
        If Not IdentCache.TryGetValue(key, ic) Then
            Try
                Dim r = Server.Query(Conn, "SELECT col FROM """ & schema & """.__ident WHERE tbl=@p0", tbl)
                ic = If(r.Count > 0, CStr(r(0)(0)), "")
            Catch
                ic = ""
            End Try
            IdentCache(key) = ic
        End If
        Return ic.Equals(col, StringComparison.OrdinalIgnoreCase)
    End Function
    Private Shared ReadOnly PlainName As New Regex("^[A-Za-z_@#][\w@#$]*$")
    Private Shared ReadOnly Literal As New Regex("'(?:[^']|'')*'")
    Private Shared ReadOnly CanonDate As New Regex("^\d{4}-\d{2}-\d{2} \d{2}:\d{2}:\d{2}(\.\d{3})?$")
    Private Shared Function InferType(rows As List(Of Object()), i As Integer) As ColInfo
        Dim hasL = False, hasD = False, hasS = False, hasB = False, allDate = True, maxLen = 0, scale = 0
        For Each r In rows
            Dim v = r(i)
            If TypeOf v Is Long Then
                hasL = True
                If CLng(v) > Integer.MaxValue OrElse CLng(v) < Integer.MinValue Then maxLen = Math.Max(maxLen, 20)
            ElseIf TypeOf v Is Double Then
                hasD = True
                Dim s = Math.Round(CDbl(v), 6).ToString("0.######", Inv)
                Dim p = s.IndexOf("."c)
                If p >= 0 Then scale = Math.Max(scale, s.Length - p - 1)
            ElseIf TypeOf v Is String Then
                hasS = True
                maxLen = Math.Max(maxLen, CStr(v).Length)
                If Not CanonDate.IsMatch(CStr(v)) OrElse SqlFuncs.CharDates.ContainsKey(CStr(v)) Then allDate = False
            ElseIf TypeOf v Is Byte() Then
                hasB = True
            End If
        Next
        If hasS AndAlso allDate AndAlso Not hasL AndAlso Not hasD Then Return New ColInfo With {.Type = "datetime"}
        If hasS OrElse (hasB AndAlso (hasL OrElse hasD)) Then Return New ColInfo With {.Type = "nvarchar", .Length = If(maxLen > 4000, -1, 4000)}
        If hasB Then Return New ColInfo With {.Type = "varbinary", .Length = -1}
        If hasD Then Return New ColInfo With {.Type = "decimal", .Prec = 38, .Scale = Math.Max(2, scale)}
        If hasL Then Return New ColInfo With {.Type = If(maxLen > 0, "bigint", "int")}
        Return New ColInfo With {.Type = "int"}
    End Function

    Private Sub SendResult(r As Tuple(Of List(Of ColInfo), List(Of Object())))
        W.ColMetadata(r.Item1)
        If Not FmtOnly Then
            For Each row In r.Item2
                W.Row(r.Item1, row)
            Next
        End If
        RowCount = r.Item2.Count
        W.Done(1 Or &H10, &HC1, If(FmtOnly, 0, r.Item2.Count))
    End Sub

    Private Sub DoneCount(n As Long, cmd As Integer)
        RowCount = n
        W.Done(If(NoCount, 1, 1 Or &H10), cmd, n)
    End Sub
    Private Sub DoneNoCount()
        W.Done(1, 0, 0)
    End Sub

    Private Function NonQuery(t As List(Of Tok)) As Integer
        Using cmd = Prepare(t)
            Try
                Return cmd.ExecuteNonQuery()
            Catch ex As SqliteException
                Console.Error.WriteLine("sqlite: " & ex.Message & " in: " & cmd.CommandText)
                Throw
            End Try
        End Using
    End Function

    Private Sub RunSimple(t As List(Of Tok))
        If t.Count = 0 Then Return
        Dim first = t(0).Up
        Select Case first
            Case "SELECT"
                If t.Count > 2 AndAlso t(1).Kind = TK.Var AndAlso t(2).Kind = TK.Op AndAlso (t(2).Text = "=" OrElse t(2).Text = "+=") Then
                    SelectAssign(t) : Return
                End If
                Dim intoI = IndexAtDepth0(t, "INTO")
                If intoI > 0 Then SelectInto(t, intoI) : Return
                SendResult(Query(t))
            Case "INSERT", "UPDATE", "DELETE", "MERGE"
                If FmtOnly Then Return
                Dim n = NonQuery(t)
                If first = "INSERT" Then UpdateIdentity(t)
                DoneCount(n, If(first = "INSERT", &HC3, If(first = "DELETE", &HC4, &HC5)))
            Case "SET" : RunSet(t)
            Case "DECLARE" : RunDeclare(t)
            Case "USE"
                Dim db = t(1).Text
                If Not Server.DbExists(db) Then Throw New SqlError(911, "Database '" & db & "' does not exist. Make sure that the name is entered correctly.")
                Dim canon = Server.DbName(CInt(Server.DbId(db)))
                If Not canon.Equals(Database, StringComparison.OrdinalIgnoreCase) Then
                    Dim old = Database
                    OpenDb(canon)
                    W.EnvChange(1, canon, old)
                End If
                DoneNoCount()
            Case "RETURN"
                Dim v As Object = Nothing
                If t.Count > 1 Then v = Eval(t.Skip(1).ToList())
                Throw New ReturnSignal With {.Value = v}
            Case "BREAK" : Throw New BreakSignal
            Case "CONTINUE" : Throw New ContinueSignal
            Case "PRINT"
                W.Message(False, 0, 0, ToStr(Eval(t.Skip(1).ToList())))
            Case "RAISERROR"
                Dim args = SplitCommas(t, 2, Close(t, 1) - 1)
                Dim msg = ToStr(Eval(args(0)))
                Dim sev = If(args.Count > 1, CInt(ToLong(Eval(args(1)))), 16)
                If args.Count > 3 Then
                    For k = 3 To args.Count - 1
                        Dim a = ToStr(Eval(args(k)))
                        ' Only %s, %d and %i placeholders are replaced, one per argument from the
                        ' fourth on, unlike SQL Server's RAISERROR, which also takes width,
                        ' precision, flags and types such as %u, %x and %o.
                        Dim rx = New Regex("%[sdi]")
                        msg = rx.Replace(msg, a.Replace("$", "$$"), 1)
                    Next
                End If
                If sev > 10 Then Throw New SqlError(50000, msg)
                W.Message(False, 50000, CByte(sev), msg)
            Case "THROW"
                If t.Count = 1 Then Throw New SqlError(ErrorNumber, ErrorMessage)
                Dim args = SplitCommas(t, 1, t.Count - 1)
                Throw New SqlError(CInt(ToLong(Eval(args(0)))), ToStr(Eval(args(1))))
            Case "BEGIN"
                ' A second BEGIN TRAN is ignored and one COMMIT or ROLLBACK ends everything,
                ' unlike SQL Server, where nested BEGIN TRAN raises @@TRANCOUNT and each needs its
                ' own COMMIT; COMMIT or ROLLBACK with no open transaction does nothing here, while
                ' SQL Server raises an error.
                If Not InTran Then Server.Exec(Conn, "BEGIN") : InTran = True
            Case "COMMIT"
                If InTran Then Server.Exec(Conn, "COMMIT") : InTran = False
            Case "ROLLBACK"
                If InTran Then Server.Exec(Conn, "ROLLBACK") : InTran = False
            ' These statements do nothing but report done, unlike SQL Server, where WAITFOR DELAY
            ' pauses the batch, SAVE TRAN marks a savepoint that ROLLBACK can return to, and
            ' GRANT, DENY and REVOKE change permissions.
            Case "SAVE", "WAITFOR", "CHECKPOINT", "GRANT", "DENY", "REVOKE"
                DoneNoCount()
            Case "EXEC", "EXECUTE" : RunExec(t)
            Case "TRUNCATE"
                ' TRUNCATE TABLE is run as DELETE FROM on the same table with no row count sent;
                ' nothing here resets the table's __ident row, unlike SQL Server, where TRUNCATE
                ' TABLE resets an identity column to its seed.
                Dim t2 As New List(Of Tok) From {New Tok(TK.Word, "DELETE"), New Tok(TK.Word, "FROM")}
                t2.AddRange(t.Skip(2))
                NonQuery(t2) : DoneNoCount()
            Case "CREATE", "ALTER", "DROP" : Ddl(t)
            Case "BACKUP", "RESTORE", "DBCC", "KILL" : ServerCommand(t)
            Case Else
                Throw New SqlError(102, "Incorrect syntax near '" & t(0).Text & "'.")
        End Select
    End Sub

    Private Shared Function IndexAtDepth0(t As List(Of Tok), word As String) As Integer
        Dim d = 0
        For i = 0 To t.Count - 1
            If t(i).Kind = TK.LP Then d += 1
            If t(i).Kind = TK.RP Then d -= 1
            If d = 0 AndAlso t(i).Is1(word) Then Return i
        Next
        Return -1
    End Function

    Private Sub UpdateIdentity(t As List(Of Tok))
        Dim i = 1
        If t(i).Is1("INTO") Then i += 1
        Dim parts As New List(Of String)
        While i < t.Count AndAlso (t(i).IsName OrElse t(i).Kind = TK.Dot)
            If t(i).IsName Then parts.Add(t(i).Text) Else If i + 1 < t.Count AndAlso t(i + 1).Kind = TK.Dot Then parts.Add("")
            i += 1
        End While
        If parts.Count = 0 Then Return
        Dim tbl = parts.Last()
        Dim db = If(parts.Count >= 3, parts(parts.Count - 3), "")
        Try
            Dim sch = SchemaOf(db)
            Dim r = Server.Query(Conn, "SELECT last FROM """ & sch & """.__ident WHERE tbl=@p0", tbl)
            If r.Count > 0 Then LastIdentity = r(0)(0)
        Catch
        End Try
    End Sub

    Private Sub SelectAssign(t As List(Of Tok))
        ' SELECT @a = e1, @b = e2 [FROM ...]
        Dim f = IndexAtDepth0(t, "FROM")
        Dim endList = If(f < 0, t.Count, f)
        Dim items = SplitCommas(t, 1, endList - 1)
        Dim q As New List(Of Tok) From {New Tok(TK.Word, "SELECT")}
        Dim names As New List(Of String), adds As New List(Of Boolean)
        For k = 0 To items.Count - 1
            Dim it = items(k)
            names.Add(it(0).Text.ToLower) : adds.Add(it(1).Text = "+=")
            If k > 0 Then q.Add(New Tok(TK.Comma, ","))
            q.AddRange(it.Skip(2))
        Next
        If f >= 0 Then q.AddRange(t.Skip(f))
        Dim r = Query(q)
        For Each row In r.Item2
            For k = 0 To names.Count - 1
                Dim v = row(k)
                If adds(k) Then v = SqlFuncs.AddValues(Vars(names(k)), v)
                SetVar(names(k), v)
            Next
        Next
        RowCount = r.Item2.Count
    End Sub

    Private Sub SetVar(name As String, v As Object)
        name = name.ToLower
        If Not Vars.ContainsKey(name) Then Throw New SqlError(137, "Must declare the scalar variable """ & name & """.")
        If TypeOf v Is DBNull Then v = Nothing
        Dim ty As String = Nothing
        If v IsNot Nothing AndAlso VarTypes.TryGetValue(name, ty) AndAlso ty IsNot Nothing AndAlso Not ty.StartsWith("table") Then
            ' A value that cannot be converted to the variable's declared type is stored
            ' unconverted, unlike SQL Server, which fails the assignment with a conversion error.
            Try : v = SqlFuncs.ConvertTo(ty, v, Nothing) : Catch : End Try
        End If
        Vars(name) = v
    End Sub

    Private Sub SelectInto(t As List(Of Tok), intoI As Integer)
        ' SELECT list INTO target FROM ... : a table typed like the result, then INSERT ... SELECT
        Dim j = intoI + 1
        Dim nm = SplitName(t, j)
        Dim sel = t.Take(intoI).Concat(t.Skip(j)).ToList()
        ' read from one table (SELECT ... INTO t2 FROM t1 [WHERE ...]), a column keeps its NOT NULL, as SQL Server keeps it
        Dim nb = NoBrowse, f = IndexAtDepth0(sel, "FROM"), e = f + 1
        Dim src = If(f > 0, SplitName(sel, e), Nothing)
        NoBrowse = src IsNot Nothing AndAlso (e = sel.Count OrElse sel(e).Is1("WHERE")) AndAlso ObjectId(Join(sel.GetRange(f + 1, e - f - 1)), "U") IsNot Nothing
        ' a computed column comes over as a plain one, typed as its source is (no type declared: sql_variant in the catalog views)
        Dim computed = If(NoBrowse, Server.Query(Conn, "SELECT name FROM pragma_table_xinfo(@p0, @p1) WHERE hidden >= 2", src.Item2, SchemaOf(src.Item1)).Select(Function(z) CStr(z(0))).ToList(), New List(Of String))
        Dim r As Tuple(Of List(Of ColInfo), List(Of Object()))
        Try
            r = Query(sel)
        Finally
            NoBrowse = nb
        End Try
        Dim sch = SchemaOf(If(nm.Item2.StartsWith("#"), "tempdb", nm.Item1))
        Dim defs As New List(Of String)
        Dim ident As Tuple(Of String, Long, Long) = Nothing
        For Each c In r.Item1
            ' an identity column is filled after the insert (AddTableExtras' trigger), so it is left nullable here
            defs.Add(Q(c.Name) & If(computed.Contains(c.Name, StringComparer.OrdinalIgnoreCase), "", " " & Catalog.TypeDecl(c) & If(c.Type.Contains("char") OrElse c.Type.Contains("text"), " COLLATE CI", "")) & If(c.Nullable OrElse c.Identity, "", " NOT NULL"))
            If c.Identity AndAlso ident Is Nothing Then ident = Tuple.Create(c.Name, 1L, 1L)
        Next
        Server.Exec(Conn, "CREATE TABLE " & Q(sch) & "." & Q(nm.Item2) & " (" & String.Join(", ", defs) & ")")
        If ident IsNot Nothing Then AddTableExtras(sch, nm.Item2, ident, Nothing)
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = "INSERT INTO " & Q(sch) & "." & Q(nm.Item2) & " VALUES(" & String.Join(",", r.Item1.Select(Function(c, k) "@v" & k)) & ")"
            For k = 0 To r.Item1.Count - 1
                cmd.Parameters.Add(New SqliteParameter("@v" & k, DBNull.Value))
            Next
            For Each row In r.Item2
                For k = 0 To row.Length - 1
                    cmd.Parameters(k).Value = If(ToSqlite(row(k)), DBNull.Value)
                Next
                cmd.ExecuteNonQuery()
            Next
        End Using
        DoneCount(r.Item2.Count, &HC3)
    End Sub

    Private Sub RunDeclare(t As List(Of Tok))
        For Each item In SplitCommas(t, 1, t.Count - 1)
            If item.Count = 0 OrElse item(0).Kind <> TK.Var Then Continue For
            Dim nm = item(0).Text.ToLower
            Dim k = 1
            If k < item.Count AndAlso item(k).Is1("AS") Then k += 1
            Dim eq = item.FindIndex(Function(z) z.Kind = TK.Op AndAlso z.Text = "=")
            Dim typeToks = item.GetRange(k, If(eq < 0, item.Count, eq) - k)
            VarTypes(nm) = Translator.TypeText(typeToks)
            Vars(nm) = Nothing
            If VarTypes(nm).StartsWith("table") Then
                ' table variable: a temp table under the variable's name
                Dim cols = typeToks.Skip(1).ToList()
                Dim q As New List(Of Tok) From {New Tok(TK.Word, "CREATE"), New Tok(TK.Word, "TABLE"), New Tok(TK.Ident, "temp_" & nm.TrimStart("@"c))}
                q.AddRange(cols)
                Ddl(q)
                Continue For
            End If
            If eq >= 0 Then SetVar(nm, Eval(item.Skip(eq + 1).ToList()))
        Next
    End Sub

    Private Sub RunSet(t As List(Of Tok))
        If t.Count > 2 AndAlso t(1).Kind = TK.Var Then
            Dim nm = t(1).Text.ToLower
            Dim op = t(2).Text
            Dim v = Eval(t.Skip(3).ToList())
            Select Case op
                Case "+=" : v = SqlFuncs.AddValues(Vars(nm), v)
                Case "-=" : v = ToDbl(Vars(nm)) - ToDbl(v)
            End Select
            If op = "-=" AndAlso TypeOf Vars(nm) Is Long Then v = CLng(CDbl(v))
            SetVar(nm, v)
            Return
        End If
        Dim opt = If(t.Count > 1, t(1).Up, "")
        Dim onOff = t.Count > 2 AndAlso t(t.Count - 1).Is1("ON")
        Select Case opt
            Case "FMTONLY" : FmtOnly = onOff
            Case "NO_BROWSETABLE" : NoBrowse = onOff
            Case "NOCOUNT" : NoCount = onOff
        End Select
        ' other options (IDENTITY_INSERT, ANSI_*, DATEFORMAT, XACT_ABORT ...) are accepted as they are
    End Sub

    ' ================= procedures and functions =================

    Public Shared Function ProcName(n As String) As String
        Dim parts = n.Split("."c).Select(Function(p) p.Trim("["c, "]"c, """"c, " "c)).ToList()
        Return parts.Last()
    End Function

    Private Sub RunExec(t As List(Of Tok))
        Dim i = 1
        If i < t.Count AndAlso t(i).Kind = TK.LP Then
            ' EXEC (@sql) / EXEC ('...' + @x)
            Dim e = Close(t, i)
            Dim sql = ToStr(Eval(t.GetRange(i + 1, e - i - 1)))
            Dim stmts = Parse(Lex(sql))
            RunList(stmts)
            Return
        End If
        Dim retVar As String = Nothing
        If t(i).Kind = TK.Var AndAlso i + 1 < t.Count AndAlso t(i + 1).Text = "=" Then retVar = t(i).Text.ToLower : i += 2
        ' procedure name
        Dim nameParts As New List(Of String)
        While i < t.Count AndAlso (t(i).IsName OrElse t(i).Kind = TK.Dot)
            If t(i).IsName Then nameParts.Add(t(i).Text)
            If t(i).Kind = TK.Dot AndAlso i + 1 < t.Count AndAlso t(i + 1).Kind = TK.Dot Then nameParts.Add("dbo")
            i += 1
            If i < t.Count AndAlso t(i - 1).IsName AndAlso t(i).IsName Then Exit While
        End While
        Dim pname = nameParts.Last()
        Dim dbName = If(nameParts.Count >= 3, nameParts(0), Nothing)
        ' arguments
        Dim args As New List(Of KeyValuePair(Of String, RpcParam))
        Dim outs As New List(Of Tuple(Of String, RpcParam))
        If i < t.Count Then
            For Each a In SplitCommas(t, i, t.Count - 1)
                If a.Count = 0 Then Continue For
                Dim pn As String = ""
                Dim valToks = a
                If a.Count > 2 AndAlso a(0).Kind = TK.Var AndAlso a(1).Text = "=" Then pn = a(0).Text : valToks = a.Skip(2).ToList()
                Dim isOut = valToks.Count > 0 AndAlso valToks.Last().Is1("OUTPUT", "OUT")
                If isOut Then valToks = valToks.Take(valToks.Count - 1).ToList()
                Dim p As New RpcParam With {.Name = pn, .IsOutput = isOut}
                If valToks.Count = 1 AndAlso valToks(0).Is1("DEFAULT") Then p.IsDefault = True Else p.Value = Eval(valToks)
                args.Add(New KeyValuePair(Of String, RpcParam)(pn, p))
                If isOut AndAlso valToks.Count = 1 AndAlso valToks(0).Kind = TK.Var Then outs.Add(Tuple.Create(valToks(0).Text.ToLower, p))
            Next
        End If
        Dim saveInProc = W.InProc
        W.InProc = True
        Dim ret As Object
        Try
            ret = CallProc(pname, args, dbName)
        Finally
            W.InProc = saveInProc
        End Try
        For Each o In outs
            SetVar(o.Item1, ToSqlite(o.Item2.Value))
        Next
        If retVar IsNot Nothing Then SetVar(retVar, ret)
    End Sub

    ''' <summary>Runs a stored procedure (built-in or from its T-SQL text); output values are left in the RpcParams.</summary>
    Public Function CallProc(name As String, args As List(Of KeyValuePair(Of String, RpcParam)), Optional dbName As String = Nothing) As Object
        Dim pn = ProcName(name)
        If name.Split("."c).Length >= 3 Then dbName = name.Split("."c)(0).Trim("["c, "]"c)
        Dim argOf = Function(key As String, pos As Integer) As Object
                        Dim a = args.FirstOrDefault(Function(z) z.Key.TrimStart("@"c).Equals(key, StringComparison.OrdinalIgnoreCase))
                        If a.Value IsNot Nothing Then Return a.Value.Value
                        If pos < args.Count AndAlso args(pos).Key = "" Then Return args(pos).Value.Value
                        Return Nothing
                    End Function
        Select Case pn.ToLower
            Case "sp_addsrvrolemember"
                Using m = Server.Open(Server.DbFile("master"))
                    Server.Exec(m, "UPDATE __logins SET roles = IFNULL(roles,'') || @p1 || ',' WHERE name=@p0", ToStr(argOf("loginame", 0)), ToStr(argOf("rolename", 1)))
                End Using
                Return 0L
            Case "sp_delete_database_backuphistory"
                Using m = Server.Open(Server.DbFile("msdb"))
                    Server.Exec(m, "DELETE FROM backupset WHERE database_name=@p0", ToStr(argOf("database_name", 0)))
                End Using
                Return 0L
            Case "sp_executesql"
                Dim sql = ToStr(argOf("stmt", 0))
                Dim rest = args.Skip(2).Select(Function(z) z.Value).ToList()
                RunBatch(sql, rest, W)
                Return 0L
            Case "sp_columns_managed"
                Dim save = Vars
                Vars = New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {{"@__t", argOf("Table", 2)}, {"@__c", argOf("Column", 3)}}
                Try
                    SendResult(Query(Lex("SELECT TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME, COLUMN_NAME, ORDINAL_POSITION, COLUMN_DEFAULT, IS_NULLABLE, DATA_TYPE, CHARACTER_MAXIMUM_LENGTH, CHARACTER_OCTET_LENGTH, NUMERIC_PRECISION, NUMERIC_PRECISION_RADIX, NUMERIC_SCALE, DATETIME_PRECISION, CHARACTER_SET_CATALOG, CHARACTER_SET_SCHEMA, CHARACTER_SET_NAME, COLLATION_CATALOG, CAST(0 AS bit) IS_SPARSE, CAST(0 AS bit) IS_COLUMN_SET, CAST(0 AS bit) IS_FILESTREAM FROM INFORMATION_SCHEMA.COLUMNS WHERE (@__t IS NULL OR TABLE_NAME = @__t) AND (@__c IS NULL OR COLUMN_NAME = @__c) ORDER BY TABLE_NAME, ORDINAL_POSITION")))
                Finally
                    Vars = save
                End Try
                Return 0L
            ' These system procedures return 0 and change nothing, unlike SQL Server, where sp_who
            ' and sp_who2 return session rows, sp_configure lists or changes settings, and the
            ' rest change owners, logins, passwords or database access.
            Case "sp_who", "sp_who2", "sp_configure", "sp_dboption", "sp_changedbowner", "sp_defaultdb", "sp_grantdbaccess", "sp_addrolemember", "sp_droplogin", "sp_password"
                Return 0L
        End Select
        ' a procedure stored in the catalog
        Dim saveDb As String = Nothing
        If dbName IsNot Nothing AndAlso Not dbName.Equals(Database, StringComparison.OrdinalIgnoreCase) Then
            saveDb = Database
            If Not Server.DbExists(dbName) Then Throw New SqlError(911, "Database '" & dbName & "' does not exist.")
            OpenDb(Server.DbName(CInt(Server.DbId(dbName))))
        End If
        Try
            Dim def = Server.Query(Conn, "SELECT definition FROM __objects WHERE name=@p0 AND type='P'", pn)
            If def.Count = 0 Then Throw New SqlError(2812, "Could not find stored procedure '" & pn & "'.")
            Dim toks = Lex(CStr(def(0)(0)))
            Dim asAt As Integer
            Dim pars = ReadHeader(toks, asAt)
            Dim body = toks.Skip(asAt + 1).ToList()
            Return Invoke(pars, body, args)
        Finally
            If saveDb IsNot Nothing Then OpenDb(saveDb)
        End Try
    End Function

    ''' <summary>Reads "CREATE PROC name @a type = d OUTPUT, ... AS"; returns the parameters and the index of AS.</summary>
    Public Shared Function ReadHeader(toks As List(Of Tok), ByRef asAt As Integer) As List(Of ProcParam)
        Dim i = 0
        While i < toks.Count AndAlso Not toks(i).Is1("PROC", "PROCEDURE", "FUNCTION") : i += 1 : End While
        i += 1
        While i < toks.Count AndAlso (toks(i).IsName OrElse toks(i).Kind = TK.Dot) AndAlso Not toks(i).Is1("AS") : i += 1 : End While
        Dim startP = i, d = 0, e = i
        While e < toks.Count
            If toks(e).Kind = TK.LP Then d += 1
            If toks(e).Kind = TK.RP Then d -= 1
            If d = 0 AndAlso toks(e).Is1("AS", "RETURNS", "WITH") Then Exit While
            e += 1
        End While
        Dim pars As New List(Of ProcParam)
        Dim from = startP, [to] = e - 1
        If from <= [to] AndAlso toks(from).Kind = TK.LP AndAlso Close(toks, from) = [to] Then from += 1 : [to] -= 1
        If from <= [to] Then
            For Each it In SplitCommas(toks, from, [to])
                If it.Count = 0 OrElse it(0).Kind <> TK.Var Then Continue For
                Dim p As New ProcParam With {.Name = it(0).Text.ToLower}
                Dim k = 1
                If k < it.Count AndAlso it(k).Is1("AS") Then k += 1
                Dim eq = it.FindIndex(Function(z) z.Kind = TK.Op AndAlso z.Text = "=")
                Dim endT = If(eq < 0, it.Count, eq)
                Dim tt = it.GetRange(k, endT - k).Where(Function(z) Not z.Is1("OUTPUT", "OUT", "READONLY", "VARYING")).ToList()
                p.Type = Translator.TypeText(tt)
                p.Output = it.Any(Function(z) z.Is1("OUTPUT", "OUT"))
                If eq >= 0 Then p.DefaultToks = it.Skip(eq + 1).Where(Function(z) Not z.Is1("OUTPUT", "OUT", "READONLY")).ToList()
                pars.Add(p)
            Next
        End If
        ' skip RETURNS ... and WITH ... up to AS
        While e < toks.Count AndAlso Not toks(e).Is1("AS")
            e += 1
        End While
        asAt = e
        Return pars
    End Function

    Private Function Invoke(pars As List(Of ProcParam), body As List(Of Tok), args As List(Of KeyValuePair(Of String, RpcParam))) As Object
        Dim saveVars = Vars, saveTypes = VarTypes
        Dim frame As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Dim types As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Vars = frame : VarTypes = types
        Dim bound As New Dictionary(Of ProcParam, RpcParam)
        Dim saveNoCount = NoCount
        Try
            Dim pos = 0
            For Each a In args
                Dim p As ProcParam
                If a.Key = "" Then
                    If pos >= pars.Count Then Throw New SqlError(8144, "Procedure or function has too many arguments specified.")
                    p = pars(pos)
                Else
                    p = pars.FirstOrDefault(Function(z) z.Name.Equals(a.Key, StringComparison.OrdinalIgnoreCase) OrElse z.Name.Equals("@" & a.Key.TrimStart("@"c), StringComparison.OrdinalIgnoreCase))
                    If p Is Nothing Then Throw New SqlError(8145, a.Key & " is not a parameter for procedure.")
                End If
                pos += 1
                bound(p) = a.Value
            Next
            For Each p In pars
                types(p.Name) = p.Type
                Dim rp As RpcParam = Nothing
                If bound.TryGetValue(p, rp) AndAlso Not rp.IsDefault Then
                    frame(p.Name) = ToSqlite(rp.Value)
                    If TypeOf frame(p.Name) Is DBNull Then frame(p.Name) = Nothing
                    If frame(p.Name) IsNot Nothing Then
                        Try : frame(p.Name) = SqlFuncs.ConvertTo(p.Type, frame(p.Name), Nothing) : Catch : End Try
                    End If
                ElseIf p.DefaultToks IsNot Nothing Then
                    frame(p.Name) = Nothing
                    frame(p.Name) = Eval(p.DefaultToks)
                    If TypeOf frame(p.Name) Is DBNull Then frame(p.Name) = Nothing
                Else
                    If Not (rp IsNot Nothing AndAlso rp.IsOutput) Then Throw New SqlError(201, "Procedure or function expects parameter '" & p.Name & "', which was not supplied.")
                    frame(p.Name) = Nothing
                End If
            Next
            Dim ret As Object = 0L
            Try
                RunList(Parse(body))
            Catch ex As ReturnSignal
                ret = ex.Value
            End Try
            For Each kv In bound
                If kv.Key.Output AndAlso kv.Value.IsOutput Then kv.Value.Value = FromSqlite(Vars(kv.Key.Name), kv.Value.Col.Type)
            Next
            Return ret
        Finally
            Vars = saveVars : VarTypes = saveTypes : NoCount = saveNoCount
        End Try
    End Function

    Public Shared Function FromSqlite(v As Object, Optional type As String = Nothing) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
        Return v
    End Function

    ''' <summary>Opens another connection on a database file, with the T-SQL functions registered.</summary>
    Public Function OpenFile(path As String, Optional readOnly1 As Boolean = False) As SqliteConnection
        Dim c As New SqliteConnection("Data Source=" & path & ";Pooling=False" & If(readOnly1, ";Mode=ReadOnly", ""))
        c.Open()
        SqlFuncs.Register(c, Me)
        Return c
    End Function

    Public Function CallFunction(schema As String, name As String, a As Object()) As Object
        Dim def = Server.Query(Conn, "SELECT definition FROM """ & schema & """.__objects WHERE name=@p0 AND type='FN'", name)
        If def.Count = 0 Then Return Nothing
        Dim toks = Lex(CStr(def(0)(0)))
        Dim asAt As Integer
        Dim pars = ReadHeader(toks, asAt)
        Dim retType = ""
        Dim ri = toks.FindIndex(Function(z) z.Is1("RETURNS"))
        If ri >= 0 Then retType = Translator.TypeText(toks.GetRange(ri + 1, asAt - ri - 1))
        Dim body = toks.Skip(asAt + 1).ToList()
        Dim args As New List(Of KeyValuePair(Of String, RpcParam))
        For Each v In a
            args.Add(New KeyValuePair(Of String, RpcParam)("", New RpcParam With {.Value = If(TypeOf v Is DBNull, Nothing, v)}))
        Next
        Dim saveW = W
        W = New TdsWriter
        Try
            Dim r = Invoke(pars, body, args)
            If r IsNot Nothing AndAlso retType <> "" Then r = SqlFuncs.ConvertTo(retType, r, Nothing)
            Return r
        Finally
            W = saveW
        End Try
    End Function
End Class
