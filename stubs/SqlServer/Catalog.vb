' Stands in for SQL Server: DDL on SQLite, server commands (databases, backup/restore, logins, DBCC), catalog views.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite

Partial Public Class Session

    ''' <summary>Splits a dotted name (db.schema.name, schema.name, db..name, name) into database and object.</summary>
    Public Shared Function SplitName(t As List(Of Tok), ByRef i As Integer) As Tuple(Of String, String)
        Dim parts As New List(Of String)
        While i < t.Count
            If t(i).IsName AndAlso (parts.Count = 0 OrElse t(i - 1).Kind = TK.Dot) Then
                parts.Add(t(i).Text) : i += 1
            ElseIf t(i).Kind = TK.Dot Then
                If i + 1 < t.Count AndAlso t(i + 1).Kind = TK.Dot Then parts.Add("dbo")
                i += 1
            Else
                Exit While
            End If
            If parts.Count > 0 AndAlso i < t.Count AndAlso t(i).Kind <> TK.Dot AndAlso t(i - 1).Kind <> TK.Dot Then Exit While
        End While
        Dim nm = If(parts.Count > 0, parts.Last(), "")
        Dim db = If(parts.Count >= 3, parts(parts.Count - 3), "")
        Return Tuple.Create(db, nm)
    End Function
    Private Function Q(s As String) As String
        Return """" & s.Replace("""", """""") & """"
    End Function
    Private Function Tr(t As IEnumerable(Of Tok)) As String
        Dim tr1 = NewTranslator()
        Dim s = tr1.Translate(t.ToList())
        For Each db In tr1.Databases
            SchemaOf(db)
        Next
        Return s
    End Function

    Private Sub Ddl(t As List(Of Tok))
        Dim verb = t(0).Up
        Dim k = 1
        Dim orAlter = False
        If t(k).Is1("OR") Then k += 2 : orAlter = True
        Dim obj = t(k).Up
        If FmtOnly Then Return
        Select Case obj
            Case "DATABASE" : DatabaseCmd(t, verb)
            Case "LOGIN", "USER" : LoginCmd(t, verb, obj)
            Case "TABLE"
                If verb = "CREATE" Then CreateTable(t, k + 1)
                If verb = "ALTER" Then AlterTable(t, k + 1)
                If verb = "DROP" Then DropObjects(t, k + 1, "U")
            Case "VIEW", "PROC", "PROCEDURE", "FUNCTION", "TRIGGER"
                Dim ty = If(obj = "VIEW", "V", If(obj = "TRIGGER", "TR", If(obj = "FUNCTION", "FN", "P")))
                If verb = "DROP" Then DropObjects(t, k + 1, ty) Else SaveModule(t, k + 1, ty, verb = "ALTER" OrElse orAlter)
            Case "INDEX", "UNIQUE", "CLUSTERED", "NONCLUSTERED"
                If verb = "CREATE" Then CreateIndex(t)
                If verb = "DROP" Then
                    Dim i = k + 1
                    If t(i).Is1("IF") Then i += 2
                    Dim n = SplitName(t, i)
                    Dim tbl As Tuple(Of String, String) = Nothing
                    If i < t.Count AndAlso t(i).Is1("ON") Then i += 1 : tbl = SplitName(t, i)
                    Dim sch = SchemaOf(If(tbl IsNot Nothing, tbl.Item1, n.Item1))
                    Server.Exec(Conn, "DROP INDEX IF EXISTS " & Q(sch) & "." & Q(n.Item2))
                End If
            ' Nothing is made for these, where SQL Server creates the schema, type, role or
            ' synonym.
            Case Else
                ' SCHEMA, STATISTICS, TYPE, ROLE, SYNONYM ... are accepted
        End Select
        DoneNoCount()
    End Sub

    ' ---------- tables ----------
    Private Shared ReadOnly CharTypes As New HashSet(Of String) From {"char", "varchar", "nchar", "nvarchar", "text", "ntext", "sysname", "uniqueidentifier", "xml"}

    ''' <summary>A column definition in SQLite form; records identity, timestamp and default extras.</summary>
    Private Function ColumnDef(c As List(Of Tok), ByRef ident As Tuple(Of String, Long, Long), ByRef tsCol As String) As String
        Dim name = c(0).Text
        Dim sb As New StringBuilder(Q(name))
        Dim i = 1
        If i < c.Count AndAlso c(i).Is1("AS") Then
            ' computed column
            Dim e = c.Count - 1
            Dim persisted = c.Any(Function(z) z.Is1("PERSISTED"))
            Dim exprToks = c.Skip(2).Where(Function(z) Not z.Is1("PERSISTED")).ToList()
            If exprToks.Count > 0 AndAlso exprToks.Last().Is1("NULL") Then exprToks.RemoveAt(exprToks.Count - 1) : If exprToks.Count > 0 AndAlso exprToks.Last().Is1("NOT") Then exprToks.RemoveAt(exprToks.Count - 1)
            ' its T-SQL text follows in a comment, which SQLite keeps in the table's text, for OBJECT_DEFINITION to read back
            sb.Append(" AS (" & Tr(exprToks) & " /*" & Join(exprToks) & "*/)")
            If persisted Then sb.Append(" STORED")
            Return sb.ToString
        End If
        ' type
        Dim tstart = i
        If i < c.Count AndAlso c(i).IsName Then
            i += 1
            While i + 1 < c.Count AndAlso c(i).Kind = TK.Dot : i += 2 : End While
        End If
        Dim ty = If(i > tstart, c(i - 1).Text.ToLower, "sql_variant")
        Dim args = ""
        If i < c.Count AndAlso c(i).Kind = TK.LP Then
            Dim e = Close(c, i)
            args = "(" & String.Join("", c.GetRange(i + 1, e - i - 1).Select(Function(z) z.Text)).ToLower.Replace("max", "-1") & ")"
            i = e + 1
        End If
        If ty = "rowversion" Then ty = "timestamp"
        If ty = "sysname" Then ty = "nvarchar" : args = "(128)"
        ' decimal, numeric and money: "real" in the declared type gives the column SQLite's REAL affinity, so that a whole
        ' amount is kept as a REAL and divides with its fraction, as SQL Server divides a decimal
        sb.Append(" " & ty & If(ty = "decimal" OrElse ty = "numeric" OrElse ty.EndsWith("money"), " real", "") & args)
        Dim isIdent = False
        While i < c.Count
            Dim x = c(i)
            If x.Is1("IDENTITY") Then
                Dim seed = 1L, inc = 1L
                If i + 1 < c.Count AndAlso c(i + 1).Kind = TK.LP Then
                    Dim e = Close(c, i + 1)
                    Dim a = SplitCommas(c, i + 2, e - 1)
                    If a.Count >= 1 AndAlso a(0).Count > 0 Then seed = CLng(Eval(a(0)))
                    If a.Count >= 2 Then inc = CLng(Eval(a(1)))
                    i = e
                End If
                ident = Tuple.Create(name, seed, inc) : isIdent = True
            ElseIf x.Is1("NOT") AndAlso i + 1 < c.Count AndAlso c(i + 1).Is1("NULL") Then
                If Not isIdent AndAlso ty <> "timestamp" AndAlso Not c.Skip(i).Any(Function(z) z.Is1("IDENTITY")) Then sb.Append(" NOT NULL")
                i += 1
            ElseIf x.Is1("NULL") Then
            ElseIf x.Is1("CONSTRAINT") Then
                i += 1
            ElseIf x.Is1("DEFAULT") Then
                ' DEFAULT expr: up to the next constraint keyword
                Dim e = i + 1
                If e < c.Count AndAlso c(e).Kind = TK.LP Then
                    e = Close(c, e) + 1
                Else
                    e += 1
                End If
                sb.Append(" DEFAULT (" & Tr(c.GetRange(i + 1, e - i - 1)) & ")")
                i = e - 1
            ElseIf x.Is1("PRIMARY") Then
                sb.Append(" PRIMARY KEY") : i += 1
            ElseIf x.Is1("UNIQUE") Then
                sb.Append(" UNIQUE")
            ElseIf x.Is1("CHECK") OrElse x.Is1("REFERENCES") OrElse x.Is1("FOREIGN") Then
                ' constraints that SQL Server checks are left out
                If i + 1 < c.Count AndAlso c(i + 1).Kind = TK.LP AndAlso x.Is1("CHECK") Then i = Close(c, i + 1)
                ' Anything after REFERENCES in the column's definition, such as a later NOT NULL,
                ' DEFAULT or UNIQUE, is skipped, where SQL Server applies it.
                If x.Is1("REFERENCES") Then Exit While
            ElseIf x.Is1("COLLATE") Then
                ' The collation named is passed over and every character column still gets the
                ' case-insensitive CI collation below, where SQL Server uses the named one, a
                ' case-sensitive one included.
                i += 1
            ElseIf x.Is1("WITH") AndAlso i + 1 < c.Count AndAlso c(i + 1).Kind = TK.LP Then
                i = Close(c, i + 1)
            End If
            i += 1
        End While
        If ty = "timestamp" Then tsCol = name
        If CharTypes.Contains(ty) Then sb.Append(" COLLATE CI")
        Return sb.ToString
    End Function

    Private Sub CreateTable(t As List(Of Tok), i As Integer)
        Dim nm = SplitName(t, i)
        If nm.Item2.StartsWith("#") Then nm = Tuple.Create("tempdb", nm.Item2)
        Dim sch = SchemaOf(nm.Item1)
        If i >= t.Count OrElse t(i).Kind <> TK.LP Then
            ' CREATE TABLE x AS SELECT (from SELECT INTO)
            Server.Exec(Conn, "CREATE TABLE " & Q(sch) & "." & Q(nm.Item2) & " " & Tr(t.Skip(i)))
            Return
        End If
        Dim e = Close(t, i)
        Dim defs As New List(Of String)
        Dim ident As Tuple(Of String, Long, Long) = Nothing
        Dim tsCol As String = Nothing
        For Each item In SplitCommas(t, i + 1, e - 1)
            If item.Count = 0 Then Continue For
            If item(0).Is1("CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK", "INDEX") Then
                Dim c = TableConstraint(item)
                If c <> "" Then defs.Add(c)
            Else
                defs.Add(ColumnDef(item, ident, tsCol))
            End If
        Next
        Server.Exec(Conn, "CREATE TABLE " & Q(sch) & "." & Q(nm.Item2) & " (" & String.Join(", ", defs) & ")")
        AddTableExtras(sch, nm.Item2, ident, tsCol)
    End Sub

    Private Sub AddTableExtras(sch As String, tbl As String, ident As Tuple(Of String, Long, Long), tsCol As String)
        If ident IsNot Nothing Then
            Server.Exec(Conn, "INSERT OR REPLACE INTO " & Q(sch) & ".__ident(tbl,col,seed,inc,last) VALUES(@p0,@p1,@p2,@p3,NULL)", tbl, ident.Item1, ident.Item2, ident.Item3)
            Dim c = Q(ident.Item1), tq = Q(tbl), lit = "'" & tbl.Replace("'", "''") & "'"
            Server.Exec(Conn, "CREATE TRIGGER " & Q(sch) & "." & Q("__id_" & tbl) & " AFTER INSERT ON " & tq & " FOR EACH ROW BEGIN " &
                "UPDATE __ident SET last = CASE WHEN NEW." & c & " IS NULL THEN COALESCE(last + inc, seed) WHEN last IS NULL OR NEW." & c & " > last THEN NEW." & c & " ELSE last END WHERE tbl = " & lit & "; " &
                "UPDATE " & tq & " SET " & c & " = (SELECT last FROM __ident WHERE tbl = " & lit & ") WHERE rowid = NEW.rowid AND NEW." & c & " IS NULL; END")
        End If
        If tsCol IsNot Nothing Then
            Dim tq = Q(tbl)
            For Each ev In {"INSERT", "UPDATE"}
                Server.Exec(Conn, "CREATE TRIGGER " & Q(sch) & "." & Q("__ts" & ev(0) & "_" & tbl) & " AFTER " & ev & " ON " & tq & " FOR EACH ROW BEGIN UPDATE " & tq & " SET " & Q(tsCol) & " = t_nextts() WHERE rowid = NEW.rowid; END")
            Next
        End If
    End Sub

    Private Function TableConstraint(item As List(Of Tok)) As String
        Dim i = 0
        Dim sb As New StringBuilder
        If item(i).Is1("CONSTRAINT") Then i += 2
        If item(i).Is1("PRIMARY") OrElse item(i).Is1("UNIQUE") Then
            Dim kind = If(item(i).Is1("PRIMARY"), "PRIMARY KEY", "UNIQUE")
            Dim lp = item.FindIndex(i, Function(z) z.Kind = TK.LP)
            If lp < 0 Then Return ""
            Dim e = Close(item, lp)
            Dim cols = SplitCommas(item, lp + 1, e - 1).Select(Function(cc) Q(cc(0).Text)).ToList()
            Return kind & " (" & String.Join(", ", cols) & ")"
        End If
        Return ""   ' FOREIGN KEY, CHECK, INDEX: not enforced here
    End Function

    Private Sub AlterTable(t As List(Of Tok), i As Integer)
        Dim nm = SplitName(t, i)
        Dim sch = SchemaOf(nm.Item1)
        Dim tq = Q(sch) & "." & Q(nm.Item2)
        If i < t.Count AndAlso t(i).Is1("WITH") Then i += 2
        If i >= t.Count Then Return
        Dim act = t(i).Up
        Select Case act
            Case "ADD"
                i += 1
                If t(i).Is1("CONSTRAINT") OrElse t(i).Is1("PRIMARY", "UNIQUE", "FOREIGN", "CHECK", "DEFAULT") Then
                    Dim cname = ""
                    If t(i).Is1("CONSTRAINT") Then cname = t(i + 1).Text : i += 2
                    If t(i).Is1("DEFAULT") Then
                        Dim f = IndexAtDepth0(t, "FOR")
                        Dim expr = t.GetRange(i + 1, f - i - 1)
                        Dim col = t(f + 1).Text
                        If cname = "" Then cname = "DF_" & nm.Item2 & "_" & col
                        Server.Exec(Conn, "DROP TRIGGER IF EXISTS " & Q(sch) & "." & Q(cname))
                        ' The default is filled in by a trigger after the insert, so an explicit
                        ' NULL also gets it, where SQL Server applies a default only when the
                        ' column is left out of the INSERT.
                        Server.Exec(Conn, "CREATE TRIGGER " & Q(sch) & "." & Q(cname) & " AFTER INSERT ON " & Q(nm.Item2) & " FOR EACH ROW WHEN NEW." & Q(col) & " IS NULL BEGIN UPDATE " & Q(nm.Item2) & " SET " & Q(col) & " = (" & Tr(expr) & ") WHERE rowid = NEW.rowid; END")
                    ElseIf t(i).Is1("PRIMARY", "UNIQUE") Then
                        Dim lp = t.FindIndex(i, Function(z) z.Kind = TK.LP)
                        Dim e = Close(t, lp)
                        Dim cols = SplitCommas(t, lp + 1, e - 1).Select(Function(cc) Q(cc(0).Text))
                        Dim tb = Server.Query(Conn, "SELECT name, sql FROM " & Q(sch) & ".sqlite_master WHERE type='table' AND name=@p0 COLLATE NOCASE", nm.Item2)
                        Dim own = Server.Query(Conn, "SELECT origin FROM pragma_index_list(@p0, @p1) WHERE origin <> 'c'", nm.Item2, sch)
                        If t(i).Is1("PRIMARY") AndAlso tb.Count > 0 AndAlso Not own.Any(Function(r) CStr(r(0)) = "pk") Then
                            ' a primary key joins the table's definition, its index made first and kept as SQLite keeps the
                            ' one that CREATE TABLE makes for it (sqlite_autoindex_<table>_<n>, no text)
                            Server.Exec(Conn, "CREATE UNIQUE INDEX " & Q(sch) & ".""__pk"" ON " & Q(nm.Item2) & " (" & String.Join(", ", cols) & ")")
                            Dim ver = CLng(Server.Query(Conn, "PRAGMA " & Q(sch) & ".schema_version")(0)(0))
                            Server.Exec(Conn, "PRAGMA writable_schema=ON")
                            Server.Exec(Conn, "UPDATE " & Q(sch) & ".sqlite_master SET name=@p0, sql=NULL WHERE name='__pk'", "sqlite_autoindex_" & CStr(tb(0)(0)) & "_" & (own.Count + 1))
                            Server.Exec(Conn, "UPDATE " & Q(sch) & ".sqlite_master SET sql=@p0 WHERE type='table' AND name=@p1", Regex.Replace(CStr(tb(0)(1)), "\)\s*$", ", PRIMARY KEY (" & String.Join(", ", cols) & "))"), tb(0)(0))
                            Server.Exec(Conn, "PRAGMA " & Q(sch) & ".schema_version=" & (ver + 1))
                            Server.Exec(Conn, "PRAGMA writable_schema=OFF")
                            Return
                        End If
                        If cname = "" Then cname = "UQ_" & nm.Item2
                        Server.Exec(Conn, "CREATE UNIQUE INDEX IF NOT EXISTS " & Q(sch) & "." & Q(cname) & " ON " & Q(nm.Item2) & " (" & String.Join(", ", cols) & ")")
                    End If
                    Return
                End If
                If t(i).Is1("COLUMN") Then i += 1
                For Each item In SplitCommas(t, i, t.Count - 1)
                    Dim ident As Tuple(Of String, Long, Long) = Nothing
                    Dim tsCol As String = Nothing
                    Dim def = ColumnDef(item, ident, tsCol)
                    ' SQLite adds a NOT NULL column only with a default
                    If def.Contains(" NOT NULL") AndAlso Not def.Contains(" DEFAULT ") Then def = def.Replace(" NOT NULL", "")
                    ' A PRIMARY KEY or UNIQUE on the added column is dropped, so neither is
                    ' enforced, where SQL Server creates the constraint.
                    def = def.Replace(" PRIMARY KEY", "").Replace(" UNIQUE", "")
                    Dim dflt = Regex.Match(def, " DEFAULT \((.*)\)( COLLATE CI)?$")
                    Dim nonConst = dflt.Success AndAlso Regex.IsMatch(dflt.Groups(1).Value, "[a-z_]+\s*\(", RegexOptions.IgnoreCase)
                    If nonConst Then def = def.Replace(" NOT NULL", "").Remove(dflt.Index, dflt.Length - dflt.Groups(2).Length)
                    ' Existing rows get the default, a nullable column's included, where SQL
                    ' Server fills a nullable new column with NULL unless WITH VALUES is given.
                    Server.Exec(Conn, "ALTER TABLE " & tq & " ADD COLUMN " & def)
                    If nonConst Then Server.Exec(Conn, "UPDATE " & tq & " SET " & Q(item(0).Text) & " = " & dflt.Groups(1).Value)
                    If ident IsNot Nothing Then
                        Server.Exec(Conn, "UPDATE " & tq & " SET " & Q(ident.Item1) & " = " & ident.Item2 & " + (rowid - 1) * " & ident.Item3)
                        AddTableExtras(sch, nm.Item2, ident, Nothing)
                        Server.Exec(Conn, "UPDATE " & Q(sch) & ".__ident SET last = (SELECT MAX(" & Q(ident.Item1) & ") FROM " & tq & ") WHERE tbl=@p0", nm.Item2)
                    End If
                    If tsCol IsNot Nothing Then AddTableExtras(sch, nm.Item2, Nothing, tsCol)
                Next
            Case "DROP"
                i += 1
                If t(i).Is1("CONSTRAINT") Then
                    i += 1
                    If t(i).Is1("IF") Then i += 2
                    Dim cn = t(i).Text
                    ' A name that matches neither a trigger nor an index is passed over without
                    ' error, where SQL Server raises one unless IF EXISTS is given; a default or
                    ' primary key declared in CREATE TABLE keeps no name here, so it stays.
                    Server.Exec(Conn, "DROP TRIGGER IF EXISTS " & Q(sch) & "." & Q(cn))
                    Server.Exec(Conn, "DROP INDEX IF EXISTS " & Q(sch) & "." & Q(cn))
                    Return
                End If
                If t(i).Is1("COLUMN") Then i += 1
                ' SQL Server drops a column that views name (not schema-bound), which fail until it is back; SQLite refuses
                ' while a view names it, so the catalog's views are dropped around the drop and made again as they were
                Dim views = Server.Query(Conn, "SELECT name, sql FROM " & Q(sch) & ".sqlite_master WHERE type='view'")
                For Each v In views
                    Server.Exec(Conn, "DROP VIEW " & Q(sch) & "." & Q(CStr(v(0))))
                Next
                Try
                    For Each item In SplitCommas(t, i, t.Count - 1)
                        If item.Count = 0 Then Continue For
                        Server.Exec(Conn, "ALTER TABLE " & tq & " DROP COLUMN " & Q(item(item.Count - 1).Text))
                    Next
                Finally
                    For Each v In views
                        Server.Exec(Conn, "CREATE VIEW " & Q(sch) & "." & CStr(v(1)).Substring("CREATE VIEW ".Length))
                    Next
                End Try
            Case "ALTER"
                ' ALTER COLUMN c newtype: the declared type is rewritten in the stored schema
                i += 1
                If t(i).Is1("COLUMN") Then i += 1
                Dim col = t(i).Text
                Dim ident As Tuple(Of String, Long, Long) = Nothing
                Dim tsCol As String = Nothing
                Dim def = ColumnDef(t.Skip(i).ToList(), ident, tsCol)
                Dim sqlRow = Server.Query(Conn, "SELECT sql FROM " & Q(sch) & ".sqlite_master WHERE type='table' AND name=@p0", nm.Item2)
                If sqlRow.Count = 0 Then Throw New SqlError(4902, "Cannot find the object """ & nm.Item2 & """.")
                Dim sql = CStr(sqlRow(0)(0))
                Dim rx As New Regex("(?<=[(,]\s*)" & Regex.Escape(Q(col)) & "[^,]*?(?=,\s*""|,\s*(PRIMARY|UNIQUE|CONSTRAINT)|\)\s*$)", RegexOptions.IgnoreCase)
                If rx.IsMatch(sql) Then
                    ' Only the declared type text changes: stored values are not converted or
                    ' checked, where SQL Server converts each value and fails on one that does not
                    ' fit; a column the pattern does not find changes nothing and raises no error.
                    sql = rx.Replace(sql, def.Replace("$", "$$"), 1)
                    Dim ver = CLng(Server.Query(Conn, "PRAGMA " & Q(sch) & ".schema_version")(0)(0))
                    Server.Exec(Conn, "PRAGMA writable_schema=ON")
                    Server.Exec(Conn, "UPDATE " & Q(sch) & ".sqlite_master SET sql=@p0 WHERE type='table' AND name=@p1", sql, nm.Item2)
                    Server.Exec(Conn, "PRAGMA " & Q(sch) & ".schema_version=" & (ver + 1))
                    Server.Exec(Conn, "PRAGMA writable_schema=OFF")
                End If
            Case Else
                ' CHECK / NOCHECK CONSTRAINT, ENABLE/DISABLE TRIGGER, SET (...): accepted
        End Select
    End Sub

    Private Sub CreateIndex(t As List(Of Tok))
        Dim uniq = t.Take(4).Any(Function(z) z.Is1("UNIQUE"))
        Dim i = t.FindIndex(Function(z) z.Is1("INDEX")) + 1
        Dim name = t(i).Text
        i += 1
        If Not t(i).Is1("ON") Then Return
        i += 1
        Dim nm = SplitName(t, i)
        Dim sch = SchemaOf(nm.Item1)
        Dim e = Close(t, i)
        Dim cols = SplitCommas(t, i + 1, e - 1).Select(Function(cc) Q(cc(0).Text) & If(cc.Count > 1 AndAlso cc(1).Is1("DESC"), " DESC", ""))
        ' INCLUDE, WHERE and WITH after the column list are not read, so a filtered unique index
        ' is enforced over every row; IF NOT EXISTS also makes a second index of an existing name
        ' do nothing, where SQL Server raises an error.
        Server.Exec(Conn, "CREATE " & If(uniq, "UNIQUE ", "") & "INDEX IF NOT EXISTS " & Q(sch) & "." & Q(name) & " ON " & Q(nm.Item2) & " (" & String.Join(", ", cols) & ")")
    End Sub

    Private Sub DropObjects(t As List(Of Tok), i As Integer, ty As String)
        Dim ifExists = False
        If i < t.Count AndAlso t(i).Is1("IF") Then ifExists = True : i += 2
        For Each item In SplitCommas(t, i, t.Count - 1)
            Dim j = 0
            Dim nm = SplitName(item, j)
            Dim sch = SchemaOf(If(nm.Item2.StartsWith("#"), "tempdb", nm.Item1))
            Dim exists As Boolean
            If ty = "U" OrElse ty = "V" Then
                exists = Server.Query(Conn, "SELECT 1 FROM " & Q(sch) & ".sqlite_master WHERE type=@p0 AND name=@p1 COLLATE NOCASE", If(ty = "U", "table", "view"), nm.Item2).Count > 0
            Else
                ' Any module type matches, so DROP PROCEDURE also drops a function or trigger of
                ' that name, where SQL Server refuses a drop of the wrong kind.
                exists = Server.Query(Conn, "SELECT 1 FROM " & Q(sch) & ".__objects WHERE name=@p0 AND type IN ('P','FN','IF','TF','TR')", nm.Item2).Count > 0
            End If
            If Not exists Then
                If ifExists Then Continue For
                Dim what = If(ty = "U", "table", If(ty = "V", "view", If(ty = "P", "procedure", If(ty = "TR", "trigger", "function"))))
                Throw New SqlError(3701, "Cannot drop the " & what & " '" & nm.Item2 & "', because it does not exist or you do not have permission.")
            End If
            If ty = "U" Then
                Server.Exec(Conn, "DROP TABLE " & Q(sch) & "." & Q(nm.Item2))
                If sch <> "temp" Then Server.Exec(Conn, "DELETE FROM " & Q(sch) & ".__ident WHERE tbl=@p0", nm.Item2)
            ElseIf ty = "V" Then
                Server.Exec(Conn, "DROP VIEW " & Q(sch) & "." & Q(nm.Item2))
            End If
            If sch <> "temp" Then Server.Exec(Conn, "DELETE FROM " & Q(sch) & ".__objects WHERE name=@p0", nm.Item2)
        Next
    End Sub

    Private Sub SaveModule(t As List(Of Tok), i As Integer, ty As String, replace As Boolean)
        Dim nm = SplitName(t, i)
        Dim sch = SchemaOf(nm.Item1)
        If ty = "FN" Then
            Dim ri = t.FindIndex(Function(z) z.Is1("RETURNS"))
            If ri >= 0 AndAlso ri + 1 < t.Count Then
                If t(ri + 1).Is1("TABLE") Then ty = "IF"
                If t(ri + 1).Kind = TK.Var Then ty = "TF"
            End If
        End If
        ' Tables are not looked at, so a procedure or function can take a table's name, where SQL
        ' Server raises error 2714.
        Dim exists = Server.Query(Conn, "SELECT 1 FROM " & Q(sch) & ".__objects WHERE name=@p0", nm.Item2).Count > 0 OrElse
            (ty = "V" AndAlso Server.Query(Conn, "SELECT 1 FROM " & Q(sch) & ".sqlite_master WHERE type='view' AND name=@p0 COLLATE NOCASE", nm.Item2).Count > 0)
        ' With ALTER an object that does not exist is created, where SQL Server fails.
        If exists AndAlso Not replace Then Throw New SqlError(2714, "There is already an object named '" & nm.Item2 & "' in the database.")
        ' stored text: CREATE form
        Dim body = t.ToList()
        If body(1).Is1("OR") Then body.RemoveRange(1, 2)
        body(0) = New Tok(TK.Word, "CREATE")
        Dim text = Join(body)
        If ty = "V" Then
            Dim d = 0, asAt = -1
            For j = i To t.Count - 1
                If t(j).Kind = TK.LP Then d += 1
                If t(j).Kind = TK.RP Then d -= 1
                If d = 0 AndAlso t(j).Is1("AS") Then asAt = j : Exit For
            Next
            Dim colList = ""
            If t(i).Kind = TK.LP Then colList = "(" & String.Join(", ", SplitCommas(t, i + 1, Close(t, i) - 1).Select(Function(cc) Q(cc(0).Text))) & ")"
            Dim sel = Tr(t.Skip(asAt + 1))
            Server.Exec(Conn, "DROP VIEW IF EXISTS " & Q(sch) & "." & Q(nm.Item2))
            Server.Exec(Conn, "CREATE VIEW " & Q(sch) & "." & Q(nm.Item2) & colList & " AS " & sel)
        End If
        ' INSERT OR REPLACE resets the created date on every ALTER, and the catalog views show it
        ' as both create and modify date, where SQL Server keeps create_date and moves only
        ' modify_date.
        Server.Exec(Conn, "INSERT OR REPLACE INTO " & Q(sch) & ".__objects(name,type,definition,created) VALUES(@p0,@p1,@p2,@p3)", nm.Item2, ty, text, DateText(DateTime.Now))
        If ty = "FN" AndAlso sch = "main" Then
            Dim fname = nm.Item2
            Conn.CreateFunction(Of Object)(fname, Function(a) If(CallFunction("main", fname, a), DBNull.Value), True)
        End If
    End Sub

    ' ---------- databases and logins ----------
    Private Shared Function StrAfter(t As List(Of Tok), word As String, Optional from As Integer = 0) As String
        For i = from To t.Count - 3
            If t(i).Is1(word) AndAlso t(i + 1).Text = "=" Then Return t(i + 2).Text
        Next
        Return Nothing
    End Function

    Private Sub DatabaseCmd(t As List(Of Tok), verb As String)
        Select Case verb
            Case "CREATE"
                Dim db = t(2).Text
                If Server.DbExists(db) Then Throw New SqlError(1801, "Database '" & db & "' already exists. Choose a different database name.")
                Dim logOn = t.FindIndex(Function(z) z.Is1("LOG"))
                Dim dat = StrAfter(t, "NAME")
                Dim log = If(logOn > 0, StrAfter(t, "NAME", logOn), Nothing)
                If t.Any(Function(z) z.Is1("ATTACH")) Then
                    Dim src = Server.MapPath(StrAfter(t, "FILENAME"))
                    If Not File.Exists(src) Then Throw New SqlError(5120, "Unable to open the physical file """ & src & """.")
                    ' The file is copied into the data folder, so the database no longer uses the
                    ' file named, where SQL Server attaches the file in place.
                    File.Copy(src, Server.DbFile(db), True)
                    Server.Register(db)
                    Return
                End If
                Server.CreateDb(db, dat, log)
            Case "DROP"
                Dim i = 2
                If t(i).Is1("IF") Then i += 2
                For Each item In SplitCommas(t, i, t.Count - 1)
                    Dim db = item(0).Text
                    If Not Server.DbExists(db) Then
                        If t(2).Is1("IF") Then Continue For
                        Throw New SqlError(3701, "Cannot drop the database '" & db & "', because it does not exist or you do not have permission.")
                    End If
                    If db.Equals(Database, StringComparison.OrdinalIgnoreCase) Then Throw New SqlError(3702, "Cannot drop database """ & db & """ because it is currently in use.")
                    For Each s1 In Server.Sessions ' other sessions let go of the file, as SQL Server ends their use of it
                        If s1.Database.Equals(db, StringComparison.OrdinalIgnoreCase) Then s1.OpenDb("master") Else s1.DetachAll(db)
                    Next
                    SqliteConnection.ClearAllPools()
                    File.Delete(Server.DbFile(db))
                    For Each ext In {"-journal", "-wal", "-shm"}
                        If File.Exists(Server.DbFile(db) & ext) Then File.Delete(Server.DbFile(db) & ext)
                    Next
                    Using m = Server.Open(Server.DbFile("master"))
                        Server.Exec(m, "DELETE FROM __databases WHERE name=@p0", db)
                    End Using
                Next
            Case "ALTER"
                Dim db = t(2).Text
                If db.Equals("CURRENT", StringComparison.OrdinalIgnoreCase) Then db = Database
                If Not Server.DbExists(db) Then Throw New SqlError(5011, "User does not have permission to alter database '" & db & "', the database does not exist, or the database is not in a state that allows access checks.")
                ' Only the access mode and COLLATE are recorded; options such as READ_ONLY or SET
                ' RECOVERY change nothing.
                Dim access = If(t.Any(Function(z) z.Is1("SINGLE_USER")), 1, If(t.Any(Function(z) z.Is1("RESTRICTED_USER")), 2, If(t.Any(Function(z) z.Is1("MULTI_USER")), 0, -1)))
                Using m = Server.Open(Server.DbFile("master"))
                    If access >= 0 Then Server.Exec(m, "UPDATE __databases SET user_access=@p0 WHERE name=@p1", access, db)
                    Dim ci = t.FindIndex(Function(z) z.Is1("COLLATE"))
                    If ci > 0 Then Server.Exec(m, "UPDATE __databases SET collation=@p0 WHERE name=@p1", t(ci + 1).Text, db)
                End Using
        End Select
    End Sub

    Private Sub LoginCmd(t As List(Of Tok), verb As String, obj As String)
        Dim name = t(2).Text
        If obj = "LOGIN" Then
            Using m = Server.Open(Server.DbFile("master"))
                Dim exists = Server.Query(m, "SELECT 1 FROM __logins WHERE name=@p0", name).Count > 0
                Select Case verb
                    Case "CREATE"
                        If exists Then Throw New SqlError(15025, "The server principal '" & name & "' already exists.")
                        Server.Exec(m, "INSERT INTO __logins(name,password,default_db,roles,created) VALUES(@p0,@p1,@p2,'',@p3)", name, StrAfter(t, "PASSWORD"), If(StrAfter(t, "DEFAULT_DATABASE"), "master"), DateText(DateTime.Now))
                    Case "ALTER"
                        ' A login that does not exist raises no error, and options other than
                        ' PASSWORD, such as DISABLE or NAME, are not read, where SQL Server
                        ' applies them and fails on a missing login.
                        Dim pw = StrAfter(t, "PASSWORD")
                        If pw IsNot Nothing Then Server.Exec(m, "UPDATE __logins SET password=@p0 WHERE name=@p1", pw, name)
                    Case "DROP"
                        If Not exists Then Throw New SqlError(15151, "Cannot drop the login '" & name & "', because it does not exist or you do not have permission.")
                        Server.Exec(m, "DELETE FROM __logins WHERE name=@p0", name)
                End Select
            End Using
        Else
            Dim exists = Server.Query(Conn, "SELECT 1 FROM __users WHERE name=@p0", name).Count > 0
            Select Case verb
                Case "CREATE"
                    If exists Then Throw New SqlError(15023, "User, group, or role '" & name & "' already exists in the current database.")
                    Dim li = t.FindIndex(Function(z) z.Is1("LOGIN"))
                    Server.Exec(Conn, "INSERT INTO __users(name,login) VALUES(@p0,@p1)", name, If(li > 0, t(li + 1).Text, name))
                ' ALTER USER is not handled and DROP USER of a missing user raises no error, where
                ' SQL Server changes the user or fails.
                Case "DROP"
                    Server.Exec(Conn, "DELETE FROM __users WHERE name=@p0", name)
            End Select
        End If
    End Sub

    ' ---------- BACKUP / RESTORE / DBCC / KILL ----------
    Private Sub ServerCommand(t As List(Of Tok))
        Dim first = t(0).Up
        Select Case first
            Case "BACKUP"
                ' BACKUP LOG and other kinds return without writing anything, where SQL Server
                ' writes that backup.
                If Not t(1).Is1("DATABASE") Then DoneNoCount() : Return
                Dim db = t(2).Text
                If Not Server.DbExists(db) Then Throw New SqlError(911, "Database '" & db & "' does not exist. Make sure that the name is entered correctly.")
                Dim dest = Server.MapPath(StrAfter(t, "DISK"))
                If Not Directory.Exists(Path.GetDirectoryName(dest)) Then Throw New SqlError(3201, "Cannot open backup device '" & dest & "'. Operating system error 3(The system cannot find the path specified.).")
                ' A file already at the destination is replaced, where SQL Server by default adds
                ' the new backup set to the existing media.
                If File.Exists(dest) Then File.Delete(dest)
                Using c = OpenFile(Server.DbFile(db))
                    Server.Exec(c, "INSERT OR REPLACE INTO __dbinfo VALUES('name', @p0)", db)
                    Server.Exec(c, "VACUUM INTO @p0", dest)
                End Using
                Using m = Server.Open(Server.DbFile("msdb"))
                    Server.Exec(m, "INSERT INTO backupset(database_name,name,backup_start_date,backup_finish_date,physical_device_name) VALUES(@p0,@p1,@p2,@p2,@p3)", db, StrAfter(t, "NAME"), DateText(DateTime.Now), dest)
                End Using
                W.Message(False, 3014, 0, "BACKUP DATABASE successfully processed.")
                DoneNoCount()
            Case "RESTORE"
                Dim what = t(1).Up
                Dim src = Server.MapPath(If(StrAfter(t, "DISK"), ""))
                Dim info = BackupInfo(src)
                Select Case what
                    Case "FILELISTONLY"
                        Dim cols As New List(Of ColInfo) From {
                            New ColInfo With {.Name = "LogicalName", .Type = "nvarchar", .Length = 128},
                            New ColInfo With {.Name = "PhysicalName", .Type = "nvarchar", .Length = 260},
                            New ColInfo With {.Name = "Type", .Type = "char", .Length = 1},
                            New ColInfo With {.Name = "FileGroupName", .Type = "nvarchar", .Length = 128},
                            New ColInfo With {.Name = "Size", .Type = "numeric", .Prec = 20, .Scale = 0},
                            New ColInfo With {.Name = "MaxSize", .Type = "numeric", .Prec = 20, .Scale = 0},
                            New ColInfo With {.Name = "FileId", .Type = "bigint"}}
                        Dim size = New FileInfo(src).Length
                        Dim dbn = If(info("name"), Path.GetFileNameWithoutExtension(src))
                        Dim rows As New List(Of Object()) From {
                            New Object() {info("logical_dat"), Path.Combine(Server.DataDir, dbn & ".mdf"), "D", "PRIMARY", size, 35184372080640L, 1L},
                            New Object() {info("logical_log"), Path.Combine(Server.DataDir, dbn & "_log.ldf"), "L", Nothing, 0L, 2199023255552L, 2L}}
                        SendResult(Tuple.Create(cols, rows))
                    Case "HEADERONLY"
                        Dim cols As New List(Of ColInfo) From {
                            New ColInfo With {.Name = "BackupName", .Type = "nvarchar", .Length = 128},
                            New ColInfo With {.Name = "BackupType", .Type = "smallint"},
                            New ColInfo With {.Name = "DatabaseName", .Type = "nvarchar", .Length = 128},
                            New ColInfo With {.Name = "Position", .Type = "smallint"},
                            New ColInfo With {.Name = "BackupStartDate", .Type = "datetime"}}
                        SendResult(Tuple.Create(cols, New List(Of Object()) From {New Object() {Nothing, 1L, info("name"), 1L, File.GetLastWriteTime(src)}}))
                    Case "VERIFYONLY"
                        W.Message(False, 3262, 0, "The backup set on file 1 is valid.")
                        DoneNoCount()
                    Case "DATABASE"
                        Dim db = t(2).Text
                        Dim replace = t.Any(Function(z) z.Is1("REPLACE"))
                        If Server.DbExists(db) AndAlso Not replace AndAlso info("name") IsNot Nothing AndAlso Not info("name").Equals(db, StringComparison.OrdinalIgnoreCase) Then
                            Throw New SqlError(3154, "The backup set holds a backup of a database other than the existing '" & db & "' database.")
                        End If
                        If db.Equals(Database, StringComparison.OrdinalIgnoreCase) Then Throw New SqlError(3101, "Exclusive access could not be obtained because the database is in use.")
                        DetachAll(db)
                        ' MOVE clauses are not read: the backup always becomes the database's own
                        ' file.
                        File.Copy(src, Server.DbFile(db), True)
                        Using c = OpenFile(Server.DbFile(db))
                            Server.InitDb(c, db)
                            ' Every database user is removed from the restored copy, where SQL
                            ' Server restores the users with the database.
                            Server.Exec(c, "DELETE FROM __users")
                        End Using
                        Server.Register(db)
                        W.Message(False, 3014, 0, "RESTORE DATABASE successfully processed.")
                        DoneNoCount()
                    ' RESTORE LOG, LABELONLY and the rest return without restoring anything.
                    Case Else
                        DoneNoCount()
                End Select
            Case "DBCC"
                Dim cmd = t(1).Up
                Dim args = If(t.Count > 2 AndAlso t(2).Kind = TK.LP, SplitCommas(t, 3, Close(t, 2) - 1), New List(Of List(Of Tok)))
                Select Case cmd
                    Case "CHECKIDENT"
                        Dim j = 0
                        Dim nmToks = args(0)
                        Dim tname = If(nmToks(0).Kind = TK.Str, nmToks(0).Text, Nothing)
                        Dim nm As Tuple(Of String, String)
                        If tname IsNot Nothing Then
                            nm = SplitName(Lex(tname), j)
                        Else
                            nm = SplitName(nmToks, j)
                        End If
                        Dim sch = SchemaOf(nm.Item1)
                        Dim r = Server.Query(Conn, "SELECT col, last FROM " & Q(sch) & ".__ident WHERE tbl=@p0", nm.Item2)
                        If r.Count = 0 Then Throw New SqlError(7997, "'" & nm.Item2 & "' does not contain an identity column.")
                        If args.Count > 1 AndAlso args(1)(0).Is1("RESEED") Then
                            Dim nv As Object
                            If args.Count > 2 Then
                                nv = ToLong(Eval(args(2)))
                            Else
                                ' RESEED with no value sets the identity to the column's maximum
                                ' even when that lowers it, where SQL Server only raises a current
                                ' value that is below the maximum.
                                nv = Server.Query(Conn, "SELECT MAX(" & Q(CStr(r(0)(0))) & ") FROM " & Q(sch) & "." & Q(nm.Item2))(0)(0)
                            End If
                            Server.Exec(Conn, "UPDATE " & Q(sch) & ".__ident SET last=@p0 WHERE tbl=@p1", If(TypeOf nv Is DBNull, Nothing, nv), nm.Item2)
                        End If
                        W.Message(False, 2559, 0, "Checking identity information: current identity value '" & ToStr(r(0)(1)) & "'.")
                        DoneNoCount()
                    Case "CHECKPRIMARYFILE"
                        Dim p = Server.MapPath(ToStr(Eval(args(0))))
                        Dim dbn = Path.GetFileNameWithoutExtension(p)
                        If Not Server.DbExists(dbn) AndAlso Not File.Exists(p) Then Throw New SqlError(5120, "Unable to open the physical file """ & p & """.")
                        Dim cols As New List(Of ColInfo) From {New ColInfo With {.Name = "property", .Type = "nvarchar", .Length = 128}, New ColInfo With {.Name = "value", .Type = "nvarchar", .Length = 128}}
                        ' The version and collation are fixed values, not read from the file as
                        ' SQL Server does.
                        SendResult(Tuple.Create(cols, New List(Of Object()) From {New Object() {"Database name", dbn}, New Object() {"Database version", "706"}, New Object() {"Collation", "SQL_Latin1_General_CP1_CI_AS"}}))
                    Case Else
                        ' Any other DBCC command only prints this message; nothing is checked,
                        ' shrunk or freed.
                        W.Message(False, 2528, 0, "DBCC execution completed. If DBCC printed error messages, contact your system administrator.")
                        DoneNoCount()
                End Select
            Case "KILL"
                Dim id = CInt(ToLong(Eval(t.Skip(1).ToList())))
                If id = Spid Then Throw New SqlError(6104, "Cannot use KILL to kill your own process.")
                If Not Server.Sessions.Any(Function(s) s.Spid = id) Then Throw New SqlError(6106, "Process ID " & id & " is not an active process ID.")
                ' The other session is not ended; only its id is checked, where SQL Server ends
                ' it.
                DoneNoCount()
        End Select
    End Sub

    Private Function BackupInfo(src As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {{"name", Nothing}, {"logical_dat", Nothing}, {"logical_log", Nothing}}
        If src = "" OrElse Not File.Exists(src) Then Throw New SqlError(3201, "Cannot open backup device '" & src & "'. Operating system error 2(The system cannot find the file specified.).")
        Try
            Using c = OpenFile(src, True)
                For Each r In Server.Query(c, "SELECT key, value FROM __dbinfo")
                    d(CStr(r(0))) = CStr(r(1))
                Next
            End Using
        Catch ex As SqliteException
            Throw New SqlError(3241, "The media family on device '" & src & "' is incorrectly formed. SQL Server cannot process this media family.")
        End Try
        If d("logical_dat") Is Nothing Then d("logical_dat") = If(d("name"), "hisab") & "_dat"
        If d("logical_log") Is Nothing Then d("logical_log") = If(d("name"), "hisab") & "_log"
        Return d
    End Function

    ' ---------- object ids ----------
    Private Function ObjectsOf(sch As String) As List(Of Object())
        Return Server.Query(Conn, "SELECT name, CASE type WHEN 'table' THEN 'U' ELSE 'V' END FROM " & Q(sch) & ".sqlite_master WHERE type IN ('table','view') AND name NOT LIKE '\_\_%' ESCAPE '\' AND name NOT LIKE 'sqlite\_%' ESCAPE '\' " &
                            "UNION ALL SELECT name, type FROM " & Q(sch) & ".__objects WHERE type <> 'V'")
    End Function
    Public Function ObjectId(name As String, type As String) As Object
        ' A temporary table is found by name alone; the type argument is not checked.
        If name.StartsWith("#") OrElse name.StartsWith("tempdb", StringComparison.OrdinalIgnoreCase) Then
            Dim tn = name.Split("."c).Last()
            Return If(Server.Query(Conn, "SELECT 1 FROM temp.sqlite_master WHERE name=@p0", tn).Count > 0, CObj(Catalog.Oid(tn)), Nothing)
        End If
        Dim j = 0
        Dim nm = SplitName(Lex(name), j)
        Dim sch As String
        Try : sch = SchemaOf(nm.Item1) : Catch : Return Nothing : End Try
        Dim o = ObjectsOf(sch).FirstOrDefault(Function(r) CStr(r(0)).Equals(nm.Item2, StringComparison.OrdinalIgnoreCase))
        If o Is Nothing Then Return Nothing
        If type IsNot Nothing AndAlso Not CStr(o(1)).Equals(type.Trim, StringComparison.OrdinalIgnoreCase) Then Return Nothing
        Return Catalog.Oid(CStr(o(0)))
    End Function
    ''' <summary>The names of main's objects by id, read once a statement (OBJECT_NAME runs on each row of a catalog view).</summary>
    Friend NamesById As Dictionary(Of Integer, Object)
    Public Function ObjectName(id As Integer) As Object
        If NamesById Is Nothing Then
            NamesById = New Dictionary(Of Integer, Object)
            For Each r In ObjectsOf("main")
                If Not NamesById.ContainsKey(Catalog.Oid(CStr(r(0)))) Then NamesById(Catalog.Oid(CStr(r(0)))) = r(0)
            Next
        End If
        Dim o As Object = Nothing
        Return If(NamesById.TryGetValue(id, o), o, Nothing)
    End Function
    Public Function ObjectDefinition(id As Integer, colId As Integer) As Object
        If colId > 0 Then ' a computed column's, as ColumnDef keeps it
            Dim tb = Server.Query(Conn, "SELECT sql FROM sqlite_master WHERE type='table' AND name=@p0", ObjectName(id))
            Dim m = Regex.Match(If(tb.Count = 0, "", CStr(tb(0)(0))), Regex.Escape(Q(CStr(ColName(id, colId)))) & " AS \(.*? /\*(.*?)\*/\)")
            Return If(m.Success, m.Groups(1).Value, Nothing)
        End If
        Dim o = Server.Query(Conn, "SELECT name, definition FROM __objects").FirstOrDefault(Function(r) Catalog.Oid(CStr(r(0))) = id)
        Return If(o Is Nothing, Nothing, o(1))
    End Function
    Public Function ColName(id As Integer, colId As Integer) As Object
        Dim o = ObjectName(id)
        If o Is Nothing Then Return Nothing
        Dim cols = Server.Query(Conn, "PRAGMA table_xinfo(" & Q(CStr(o)) & ")")
        Return If(colId >= 1 AndAlso colId <= cols.Count, cols(colId - 1)(1), Nothing)
    End Function
    Public Function IdentityProperty(id As Integer, prop As String) As Object
        Dim o = ObjectName(id)
        If o Is Nothing Then Return Nothing
        Dim r = Server.Query(Conn, "SELECT seed, inc FROM __ident WHERE tbl=@p0", o)
        Return If(r.Count = 0, Nothing, r(0)(If(prop.Equals("IncrementValue", StringComparison.OrdinalIgnoreCase), 1, 0)))
    End Function
    Public Function ColLength(tbl As String, col As String) As Object
        Dim j = 0
        Dim nm = SplitName(Lex(tbl), j)
        Dim sch As String
        Try : sch = SchemaOf(nm.Item1) : Catch : Return Nothing : End Try
        Dim r = Server.Query(Conn, "SELECT type FROM pragma_table_xinfo(@p0, @p1) WHERE name=@p2 COLLATE NOCASE", nm.Item2, sch, col)
        Return If(r.Count = 0, Nothing, CObj(CLng(Catalog.MaxLength(If(Catalog.PragmaType(ToStr(r(0)(0))), New ColInfo With {.Type = "sql_variant"})))))
    End Function
    Public Function IdentCurrent(tbl As String) As Object
        Dim j = 0
        Dim nm = SplitName(Lex(tbl), j)
        Dim r = Server.Query(Conn, "SELECT last FROM " & Q(SchemaOf(nm.Item1)) & ".__ident WHERE tbl=@p0", nm.Item2)
        ' The value is NULL until the first insert into a table made with its identity column,
        ' where SQL Server gives the seed for a table that never had rows.
        Return If(r.Count = 0, Nothing, r(0)(0))
    End Function
End Class

''' <summary>SQL Server types and the catalog views, built as temporary tables on demand.</summary>
Public Module Catalog
    ''' <summary>
    ''' The id is a hash of the lower-cased name, so an object keeps its id across a drop and
    ''' re-create and the same name has the same id in every database, where SQL Server gives each
    ''' new object its own id.
    ''' </summary>
    Public Function Oid(name As String) As Integer
        Dim h As UInteger = 2166136261UI
        For Each ch In name.ToLowerInvariant
            h = CUInt((CULng(h Xor AscW(ch)) * 16777619UL) And &HFFFFFFFFUL)
        Next
        Return CInt(h And &H3FFFFFFFUI) + 1000
    End Function

    Private ReadOnly TypeIds As New Dictionary(Of String, Integer) From {
        {"image", 34}, {"text", 35}, {"uniqueidentifier", 36}, {"date", 40}, {"time", 41}, {"datetime2", 42}, {"tinyint", 48}, {"smallint", 52},
        {"int", 56}, {"smalldatetime", 58}, {"real", 59}, {"money", 60}, {"datetime", 61}, {"float", 62}, {"ntext", 99}, {"bit", 104},
        {"decimal", 106}, {"numeric", 108}, {"smallmoney", 122}, {"bigint", 127}, {"varbinary", 165}, {"varchar", 167}, {"binary", 173},
        {"char", 175}, {"timestamp", 189}, {"nvarchar", 231}, {"nchar", 239}, {"xml", 241}, {"sql_variant", 98}}
    Public Function TypeName(id As Integer) As String
        Dim k = TypeIds.FirstOrDefault(Function(z) z.Value = id)
        Return k.Key
    End Function

    ''' <summary>A type as PRAGMA table_info reports it (SQLite upper-cases some names).</summary>
    Public Function PragmaType(decl As String) As ColInfo
        Dim d = If(decl, "").ToLowerInvariant
        If d = "integer" Then d = "int"
        If d = "" Then Return Nothing
        Return ParseType(d)
    End Function
    ''' <summary>Reads a declared SQLite column type written as the SQL Server type.</summary>
    Public Function ParseType(decl As String) As ColInfo
        If String.IsNullOrEmpty(decl) OrElse {"TEXT", "REAL", "INT", "NUM", "INTEGER", "BLOB", "NUMERIC"}.Contains(decl, StringComparer.Ordinal) Then Return Nothing
        Dim m = Regex.Match(decl.ToLowerInvariant.Trim, "^([a-z_0-9]+)(?: real)?\s*(?:\(\s*(-?\d+|max)\s*(?:,\s*(\d+))?\s*\))?")
        If Not m.Success Then Return Nothing
        Dim t = m.Groups(1).Value
        Dim a1 = If(m.Groups(2).Success, If(m.Groups(2).Value = "max", -1, CInt(m.Groups(2).Value)), -2)
        Dim a2 = If(m.Groups(3).Success, CInt(m.Groups(3).Value), 0)
        Dim c As New ColInfo
        Select Case t
            Case "int", "bigint", "smallint", "tinyint", "bit", "money", "smallmoney", "float", "real", "datetime", "smalldatetime", "date", "uniqueidentifier", "timestamp", "image", "text", "ntext"
                c.Type = t
            Case "integer" : Return Nothing
            ' datetime2 and datetimeoffset are reported as datetime, where SQL Server reports
            ' their own types.
            Case "datetime2", "datetimeoffset" : c.Type = "datetime"
            Case "rowversion" : c.Type = "timestamp"
            Case "decimal", "numeric"
                c.Type = t : c.Prec = If(a1 > 0, a1, 18) : c.Scale = a2
            Case "char", "varchar", "nchar", "nvarchar", "binary", "varbinary"
                c.Type = t : c.Length = If(a1 = -2, 1, a1)
            Case "sysname" : c.Type = "nvarchar" : c.Length = 128
            ' xml, time and sql_variant are reported as nvarchar, unlike SQL Server, which reports
            ' each under its own type.
            Case "xml", "time", "sql_variant" : c.Type = "nvarchar" : c.Length = If(t = "xml", -1, 4000)
            Case Else : Return Nothing
        End Select
        Return c
    End Function
    ''' <summary>The declared type text for a column of a result.</summary>
    Public Function TypeDecl(c As ColInfo) As String
        Select Case c.Type
            Case "decimal", "numeric" : Return c.Type & " real(" & c.Prec & "," & c.Scale & ")"
            Case "money", "smallmoney" : Return c.Type & " real"
            Case "char", "varchar", "nchar", "nvarchar", "binary", "varbinary" : Return c.Type & "(" & c.Length & ")"
            Case Else : Return c.Type
        End Select
    End Function
    Friend Function MaxLength(c As ColInfo) As Integer
        Select Case c.Type
            Case "int", "real", "smallmoney", "smalldatetime" : Return 4
            Case "bigint", "float", "money", "datetime", "timestamp" : Return 8
            Case "smallint" : Return 2
            Case "tinyint", "bit" : Return 1
            Case "date" : Return 3
            Case "uniqueidentifier" : Return 16
            Case "decimal", "numeric" : Return If(c.Prec <= 9, 5, If(c.Prec <= 19, 9, If(c.Prec <= 28, 13, 17)))
            Case "nchar", "nvarchar" : Return If(c.Length < 0, -1, c.Length * 2)
            Case "text", "ntext", "image" : Return 16
            Case Else : Return c.Length
        End Select
    End Function
    Private Function DefaultPrec(c As ColInfo) As Integer
        Select Case c.Type
            Case "int" : Return 10
            Case "bigint" : Return 19
            Case "smallint" : Return 5
            Case "tinyint" : Return 3
            Case "bit" : Return 1
            Case "decimal", "numeric" : Return c.Prec
            Case "money" : Return 19
            Case "smallmoney" : Return 10
            Case "float" : Return 53
            Case "real" : Return 24
            Case "datetime" : Return 23
            Case "smalldatetime" : Return 16
            Case "date" : Return 10
            Case Else : Return 0
        End Select
    End Function

    Private Function Q(s As String) As String
        Return """" & s.Replace("""", """""") & """"
    End Function

    Private ReadOnly ObjCols As String = "name nvarchar(128) COLLATE CI, object_id int, principal_id int, schema_id int, parent_object_id int, type char(2) COLLATE CI, type_desc nvarchar(60) COLLATE CI, create_date datetime, modify_date datetime, is_ms_shipped bit, id int, xtype char(2) COLLATE CI, uid smallint, parent_obj int, crdate datetime, is_published bit, is_schema_published bit"
    Private ReadOnly ColCols As String = "object_id int, name nvarchar(128) COLLATE CI, column_id int, system_type_id tinyint, user_type_id int, max_length smallint, precision tinyint, scale tinyint, collation_name nvarchar(128), is_nullable bit, is_ansi_padded bit, is_rowguidcol bit, is_identity bit, is_computed bit, default_object_id int, id int, colid smallint, xtype tinyint, length smallint, seed_value bigint, increment_value bigint, last_value bigint"

    ''' <summary>Builds temp."name" for a catalog view (sys.x, db.sys.x, INFORMATION_SCHEMA.X).</summary>
    Public Sub Build(s As Session, full As String)
        Dim db = s.Database, view = full
        If Not (full.StartsWith("sys.", StringComparison.OrdinalIgnoreCase) OrElse full.StartsWith("INFORMATION_SCHEMA.", StringComparison.OrdinalIgnoreCase)) Then
            db = full.Substring(0, full.IndexOf("."c)) : view = full.Substring(db.Length + 1)
        End If
        Dim sch = s.SchemaOf(db)
        Dim canonDb = If(Server.DbExists(db), Server.DbName(CInt(Server.DbId(db))), db)
        Dim cols As String
        Dim rows As New List(Of Object())
        Dim c = s.Conn
        Dim tables = Server.Query(c, "SELECT name, type, sql FROM " & Q(sch) & ".sqlite_master WHERE type IN ('table','view') AND name NOT LIKE '\_\_%' ESCAPE '\' AND name NOT LIKE 'sqlite\_%' ESCAPE '\' ORDER BY name")
        Dim created As Object = Nothing
        Try : created = Server.Query(c, "SELECT value FROM " & Q(sch) & ".__dbinfo WHERE key='created'")(0)(0) : Catch : End Try
        Dim modules = If(sch = "temp", New List(Of Object()), Server.Query(c, "SELECT name, type, definition, created FROM " & Q(sch) & ".__objects"))
        Dim objRow = Function(name As String, ty As String, cr As Object) As Object()
                         Dim desc = If(ty = "U", "USER_TABLE", If(ty = "V", "VIEW", If(ty = "P", "SQL_STORED_PROCEDURE", If(ty = "TR", "SQL_TRIGGER", If(ty = "FN", "SQL_SCALAR_FUNCTION", "SQL_TABLE_VALUED_FUNCTION")))))
                         Dim id = Oid(name)
                         Return New Object() {name, id, Nothing, 1L, 0L, ty, desc, cr, cr, 0L, id, ty, 1L, 0L, cr, 0L, 0L}
                     End Function
        Dim colRows = Function(onlyIdentity As Boolean) As List(Of Object())
                          Dim r As New List(Of Object())
                          Dim idents = Server.Query(c, "SELECT tbl, col, seed, inc, last FROM " & Q(sch) & ".__ident")
                          For Each tb In tables
                              Dim tn = CStr(tb(0))
                              Dim id = Oid(tn)
                              For Each ci In Server.Query(c, "PRAGMA " & Q(sch) & ".table_xinfo(" & Q(tn) & ")")
                                  Dim ct = If(PragmaType(ToStr(ci(2))), New ColInfo With {.Type = "sql_variant"})
                                  Dim idr = idents.FirstOrDefault(Function(z) CStr(z(0)).Equals(tn, StringComparison.OrdinalIgnoreCase) AndAlso CStr(z(1)).Equals(CStr(ci(1)), StringComparison.OrdinalIgnoreCase))
                                  If onlyIdentity AndAlso idr Is Nothing Then Continue For
                                  Dim tid = If(TypeIds.ContainsKey(ct.Type), TypeIds(ct.Type), 98)
                                  Dim isChar = ct.Type.Contains("char") OrElse ct.Type.Contains("text")
                                  r.Add(New Object() {id, ci(1), CLng(ci(0)) + 1, tid, tid, MaxLength(ct), DefaultPrec(ct), If(ct.Type = "decimal" OrElse ct.Type = "numeric", ct.Scale, 0),
                                        If(isChar, "SQL_Latin1_General_CP1_CI_AS", Nothing), If(CLng(ci(3)) = 0 AndAlso idr Is Nothing, 1L, 0L), 1L, 0L, If(idr Is Nothing, 0L, 1L), If(CLng(ci(6)) >= 2, 1L, 0L), 0L,
                                        id, CLng(ci(0)) + 1, tid, MaxLength(ct), If(idr Is Nothing, Nothing, idr(2)), If(idr Is Nothing, Nothing, idr(3)), If(idr Is Nothing, Nothing, idr(4))})
                              Next
                          Next
                          Return r
                      End Function
        Select Case view.ToLowerInvariant
            Case "sys.databases", "sys.sysdatabases"
                cols = "name nvarchar(128) COLLATE CI, database_id int, dbid smallint, source_database_id int, create_date datetime, crdate datetime, compatibility_level tinyint, collation_name nvarchar(128), user_access tinyint, user_access_desc nvarchar(60), is_read_only bit, state tinyint, state_desc nvarchar(60), recovery_model_desc nvarchar(60), filename nvarchar(260)"
                For Each d In Server.Databases()
                    Dim ua = CInt(d(3))
                    ' Compatibility level 110, ONLINE, SIMPLE recovery and not read-only are fixed
                    ' for every database, whatever ALTER DATABASE set.
                    rows.Add(New Object() {d(0), d(1), d(1), Nothing, d(2), d(2), 110L, d(4), ua, {"MULTI_USER", "SINGLE_USER", "RESTRICTED_USER"}(ua), 0L, 0L, "ONLINE", "SIMPLE", Server.DbFile(CStr(d(0)))})
                Next
            Case "sys.objects", "sys.sysobjects", "sys.all_objects", "sys.tables", "sys.views", "sys.procedures"
                cols = ObjCols
                Dim only = view.ToLowerInvariant
                ' Only tables, views and modules are listed; these views hold no constraints or
                ' system objects here, sys.all_objects included, unlike SQL Server.
                For Each tb In tables
                    Dim ty = If(CStr(tb(1)) = "table", "U", "V")
                    If only = "sys.tables" AndAlso ty <> "U" Then Continue For
                    If only = "sys.views" AndAlso ty <> "V" Then Continue For
                    If only = "sys.procedures" Then Continue For
                    rows.Add(objRow(CStr(tb(0)), ty, created))
                Next
                If only <> "sys.tables" AndAlso only <> "sys.views" Then
                    For Each m In modules
                        Dim ty = CStr(m(1))
                        If ty = "V" Then Continue For
                        If only = "sys.procedures" AndAlso ty <> "P" Then Continue For
                        rows.Add(objRow(CStr(m(0)), ty, m(3)))
                    Next
                End If
            Case "sys.columns", "sys.syscolumns", "sys.all_columns"
                cols = ColCols : rows = colRows(False)
            Case "sys.identity_columns"
                cols = ColCols : rows = colRows(True)
            Case "sys.types", "sys.systypes"
                cols = "name nvarchar(128) COLLATE CI, system_type_id tinyint, user_type_id int, xtype tinyint, max_length smallint, precision tinyint, scale tinyint, is_nullable bit, is_user_defined bit, is_table_type bit, schema_id int, is_assembly_type bit"
                For Each kv In TypeIds
                    Dim ct = ParseType(kv.Key)
                    rows.Add(New Object() {kv.Key, kv.Value, kv.Value, kv.Value, If(ct Is Nothing, 8000, MaxLength(ct)), If(ct Is Nothing, 0, DefaultPrec(ct)), 0L, 1L, 0L, 0L, 4L, 0L})
                Next
            Case "sys.server_principals", "sys.syslogins", "sys.sql_logins"
                cols = "name nvarchar(128) COLLATE CI, principal_id int, sid varbinary(85), type char(1), type_desc nvarchar(60), is_disabled bit, create_date datetime, default_database_name nvarchar(128), loginname nvarchar(128) COLLATE CI"
                Using m = Server.Open(Server.DbFile("master"))
                    Dim n = 256L
                    rows.Add(New Object() {"sa", 1L, Nothing, "S", "SQL_LOGIN", 0L, Nothing, "master", "sa"})
                    For Each r In Server.Query(m, "SELECT name, created, default_db FROM __logins WHERE name <> 'sa'")
                        n += 1
                        rows.Add(New Object() {r(0), n, Nothing, "S", "SQL_LOGIN", 0L, r(1), r(2), r(0)})
                    Next
                    For Each role In {"sysadmin", "dbcreator", "public"}
                        n += 1
                        rows.Add(New Object() {role, n, Nothing, "R", "SERVER_ROLE", 0L, Nothing, Nothing, role})
                    Next
                End Using
            Case "sys.database_principals", "sys.sysusers"
                cols = "name nvarchar(128) COLLATE CI, principal_id int, type char(1), type_desc nvarchar(60), default_schema_name nvarchar(128), uid smallint"
                rows.Add(New Object() {"dbo", 1L, "S", "SQL_USER", "dbo", 1L})
                rows.Add(New Object() {"guest", 2L, "S", "SQL_USER", "guest", 2L})
                rows.Add(New Object() {"public", 0L, "R", "DATABASE_ROLE", Nothing, 0L})
                Dim n = 4L
                If sch <> "temp" Then
                    For Each r In Server.Query(c, "SELECT name FROM " & Q(sch) & ".__users")
                        n += 1 : rows.Add(New Object() {r(0), n, "S", "SQL_USER", "dbo", n})
                    Next
                End If
            Case "sys.dm_db_partition_stats", "sys.partitions"
                cols = "partition_id bigint, object_id int, index_id int, partition_number int, row_count bigint, rows bigint, in_row_data_page_count bigint, used_page_count bigint, reserved_page_count bigint"
                For Each tb In tables
                    If CStr(tb(1)) <> "table" Then Continue For
                    Dim n = CLng(Server.Query(c, "SELECT COUNT(*) FROM " & Q(sch) & "." & Q(CStr(tb(0))))(0)(0))
                    Dim id = Oid(CStr(tb(0)))
                    ' The page counts are fixed at 1 whatever the row count.
                    rows.Add(New Object() {CLng(id) * 100, id, 0L, 1L, n, n, 1L, 1L, 1L})
                Next
            Case "sys.sysprocesses", "sys.dm_exec_sessions"
                cols = "spid smallint, session_id smallint, dbid smallint, database_id smallint, loginame nchar(128) COLLATE CI, login_name nvarchar(128) COLLATE CI, hostname nchar(128), program_name nchar(128), status nchar(30), cmd nchar(16)"
                For Each ss In Server.Sessions
                    Dim id = Server.DbId(ss.Database)
                    rows.Add(New Object() {ss.Spid, ss.Spid, id, id, ss.User, ss.User, "", "", If(ss Is s, "runnable", "sleeping"), If(ss Is s, "SELECT", "AWAITING COMMAND")})
                Next
            Case "sys.database_files", "sys.sysfiles"
                cols = "file_id int, fileid smallint, type tinyint, type_desc nvarchar(60), name nvarchar(128), physical_name nvarchar(260), filename nvarchar(260), size int, state_desc nvarchar(60)"
                Dim info = If(sch = "temp", New List(Of Object()), Server.Query(c, "SELECT key, value FROM " & Q(sch) & ".__dbinfo"))
                Dim getv = Function(k As String) info.Where(Function(r) CStr(r(0)) = k).Select(Function(r) r(1)).FirstOrDefault()
                Dim f = Server.DbFile(canonDb)
                ' The sizes are fixed, not the file's, and the log row names the SQLite journal
                ' file.
                rows.Add(New Object() {1L, 1L, 0L, "ROWS", If(getv("logical_dat"), canonDb & "_dat"), f, f, 1024L, "ONLINE"})
                rows.Add(New Object() {2L, 2L, 1L, "LOG", If(getv("logical_log"), canonDb & "_log"), f & "-journal", f & "-journal", 128L, "ONLINE"})
            Case "sys.sql_modules", "sys.syscomments", "sys.all_sql_modules"
                cols = "object_id int, id int, number smallint, definition nvarchar(-1), text nvarchar(4000), colid smallint, encrypted bit, uses_ansi_nulls bit, uses_quoted_identifier bit"
                For Each m In modules
                    Dim def = CStr(m(2))
                    If view.ToLowerInvariant = "sys.syscomments" Then
                        Dim part = 1L
                        For p = 0 To def.Length - 1 Step 4000
                            rows.Add(New Object() {Oid(CStr(m(0))), Oid(CStr(m(0))), If(CStr(m(1)) = "P", 1L, 0L), def, def.Substring(p, Math.Min(4000, def.Length - p)), part, 0L, 1L, 1L})
                            part += 1
                        Next
                    Else
                        rows.Add(New Object() {Oid(CStr(m(0))), Oid(CStr(m(0))), If(CStr(m(1)) = "P", 1L, 0L), def, Nothing, 1L, 0L, 1L, 1L})
                    End If
                Next
            Case "sys.schemas"
                cols = "name nvarchar(128) COLLATE CI, schema_id int, principal_id int"
                rows.Add(New Object() {"dbo", 1L, 1L}) : rows.Add(New Object() {"sys", 4L, 4L}) : rows.Add(New Object() {"INFORMATION_SCHEMA", 3L, 3L})
            Case "sys.indexes", "sys.sysindexes", "sys.index_columns"
                Dim ic = view.ToLowerInvariant = "sys.index_columns"
                cols = If(ic, "object_id int, index_id int, column_id int, key_ordinal int, is_descending_key bit, is_included_column bit",
                    "object_id int, id int, name nvarchar(128) COLLATE CI, index_id int, indid smallint, type tinyint, type_desc nvarchar(60), is_unique bit, is_primary_key bit, is_unique_constraint bit")
                For Each tb In tables
                    If CStr(tb(1)) <> "table" Then Continue For
                    Dim id = Oid(CStr(tb(0)))
                    ' Each table is reported as a heap and each of its indexes as nonclustered, a
                    ' primary key's included, where SQL Server reports a clustered index in place
                    ' of the heap.
                    If Not ic Then rows.Add(New Object() {id, id, Nothing, 0L, 0L, 0L, "HEAP", 0L, 0L, 0L})
                    Dim n = 1L
                    For Each ix In Server.Query(c, "PRAGMA " & Q(sch) & ".index_list(" & Q(CStr(tb(0))) & ")")
                        n += 1
                        If Not ic Then rows.Add(New Object() {id, id, ix(1), n, n, 2L, "NONCLUSTERED", ix(2), If(CStr(ix(3)) = "pk", 1L, 0L), 0L}) : Continue For
                        ' the index's key columns (seqno, cid, name, desc, coll, key), as sys.columns numbers them
                        For Each k In Server.Query(c, "PRAGMA " & Q(sch) & ".index_xinfo(" & Q(CStr(ix(1))) & ")").Where(Function(x) CLng(x(5)) = 1)
                            rows.Add(New Object() {id, n, CLng(k(1)) + 1, CLng(k(0)) + 1, k(3), 0L})
                        Next
                    Next
                Next
            Case "sys.default_constraints"
                ' a column's DEFAULT in its table, as DF_<table>_<column>, and one added by ALTER TABLE (its trigger)
                cols = "name nvarchar(128) COLLATE CI, object_id int, parent_object_id int, parent_column_id int, definition nvarchar(-1), type char(2), type_desc nvarchar(60)"
                For Each tb In tables
                    If CStr(tb(1)) <> "table" Then Continue For
                    Dim id = Oid(CStr(tb(0))), ci = Server.Query(c, "PRAGMA " & Q(sch) & ".table_xinfo(" & Q(CStr(tb(0))) & ")")
                    For Each x In ci.Where(Function(z) z(4) IsNot DBNull.Value)
                        ' A name given to the default in CREATE TABLE is not kept, so the name is
                        ' always built here, where SQL Server reports the declared name or one it
                        ' generated.
                        Dim nm = "DF_" & CStr(tb(0)) & "_" & CStr(x(1))
                        rows.Add(New Object() {nm, Oid(nm), id, CLng(x(0)) + 1, "(" & ToStr(x(4)) & ")", "D", "DEFAULT_CONSTRAINT"})
                    Next
                    For Each tr In Server.Query(c, "SELECT name, sql FROM " & Q(sch) & ".sqlite_master WHERE type='trigger' AND tbl_name=@p0 AND name NOT LIKE '\_\_%' ESCAPE '\'", tb(0))
                        Dim m = Regex.Match(CStr(tr(1)), "WHEN NEW\.""(.+?)"" IS NULL BEGIN UPDATE .+? SET "".+?"" = \((.*)\) WHERE rowid = NEW\.rowid; END$", RegexOptions.Singleline)
                        Dim col = ci.FindIndex(Function(z) CStr(z(1)).Equals(m.Groups(1).Value, StringComparison.OrdinalIgnoreCase))
                        If col >= 0 Then rows.Add(New Object() {tr(0), Oid(CStr(tr(0))), id, CLng(col) + 1, m.Groups(2).Value, "D", "DEFAULT_CONSTRAINT"})
                    Next
                Next
            Case "sys.triggers"
                cols = "name nvarchar(128) COLLATE CI, object_id int, parent_id int, is_disabled bit, is_instead_of_trigger bit"
                For Each m In modules
                    ' parent_id is 0 for every trigger, where SQL Server gives the table it fires
                    ' on.
                    If CStr(m(1)) = "TR" Then rows.Add(New Object() {m(0), Oid(CStr(m(0))), 0L, 0L, 0L})
                Next
            Case "sys.foreign_keys", "sys.foreign_key_columns", "sys.key_constraints", "sys.check_constraints",
                 "sys.sql_expression_dependencies", "sys.table_types", "sys.parameters", "sys.synonyms", "sys.sequences",
                 "sys.xml_schema_collections", "sys.internal_tables", "sys.partition_schemes", "sys.plan_guides", "sys.extended_properties"
                ' constraints the stand-in does not keep: empty, with the columns callers read
                cols = "name nvarchar(128) COLLATE CI, object_id int, parent_object_id int, parent_column_id int, referenced_object_id int, referenced_column_id int, constraint_object_id int, constraint_column_id int, index_id int, column_id int, key_ordinal int, is_included_column bit, definition nvarchar(-1), type char(2), type_desc nvarchar(60), delete_referential_action tinyint, update_referential_action tinyint, delete_referential_action_desc nvarchar(60), update_referential_action_desc nvarchar(60), is_disabled bit, is_not_trusted bit, referencing_id int, referenced_id int, referenced_entity_name nvarchar(128), user_type_id int, system_type_id int, is_descending_key bit, unique_index_id int, is_system_named bit, schema_id int, parameter_id int, max_length int, is_output bit"
            Case "information_schema.tables"
                cols = "TABLE_CATALOG nvarchar(128), TABLE_SCHEMA nvarchar(128), TABLE_NAME nvarchar(128) COLLATE CI, TABLE_TYPE varchar(10)"
                For Each tb In tables
                    rows.Add(New Object() {canonDb, "dbo", tb(0), If(CStr(tb(1)) = "table", "BASE TABLE", "VIEW")})
                Next
            Case "information_schema.views"
                cols = "TABLE_CATALOG nvarchar(128), TABLE_SCHEMA nvarchar(128), TABLE_NAME nvarchar(128) COLLATE CI, VIEW_DEFINITION nvarchar(4000), CHECK_OPTION varchar(7), IS_UPDATABLE varchar(2)"
                For Each tb In tables
                    If CStr(tb(1)) <> "view" Then Continue For
                    Dim def = modules.Where(Function(m) CStr(m(0)).Equals(CStr(tb(0)), StringComparison.OrdinalIgnoreCase)).Select(Function(m) m(2)).FirstOrDefault()
                    rows.Add(New Object() {canonDb, "dbo", tb(0), If(def, tb(2)), "NONE", "NO"})
                Next
            Case "information_schema.routines"
                cols = "SPECIFIC_CATALOG nvarchar(128), SPECIFIC_SCHEMA nvarchar(128), SPECIFIC_NAME nvarchar(128) COLLATE CI, ROUTINE_CATALOG nvarchar(128), ROUTINE_SCHEMA nvarchar(128), ROUTINE_NAME nvarchar(128) COLLATE CI, ROUTINE_TYPE nvarchar(20), ROUTINE_DEFINITION nvarchar(4000), CREATED datetime, LAST_ALTERED datetime"
                For Each m In modules
                    Dim ty = CStr(m(1))
                    If ty = "P" OrElse ty = "FN" OrElse ty = "IF" OrElse ty = "TF" Then rows.Add(New Object() {canonDb, "dbo", m(0), canonDb, "dbo", m(0), If(ty = "P", "PROCEDURE", "FUNCTION"), m(2), m(3), m(3)})
                Next
            ' These views always come back empty: view dependencies and constraints are not
            ' tracked.
            Case "information_schema.view_table_usage", "information_schema.view_column_usage", "information_schema.table_constraints", "information_schema.key_column_usage", "information_schema.referential_constraints"
                cols = "VIEW_CATALOG nvarchar(128), VIEW_SCHEMA nvarchar(128), VIEW_NAME nvarchar(128), TABLE_CATALOG nvarchar(128), TABLE_SCHEMA nvarchar(128), TABLE_NAME nvarchar(128), COLUMN_NAME nvarchar(128), CONSTRAINT_CATALOG nvarchar(128), CONSTRAINT_SCHEMA nvarchar(128), CONSTRAINT_NAME nvarchar(128), CONSTRAINT_TYPE varchar(11), ORDINAL_POSITION int"
            Case "information_schema.columns"
                cols = "TABLE_CATALOG nvarchar(128), TABLE_SCHEMA nvarchar(128), TABLE_NAME nvarchar(128) COLLATE CI, COLUMN_NAME nvarchar(128) COLLATE CI, ORDINAL_POSITION int, COLUMN_DEFAULT nvarchar(4000), IS_NULLABLE varchar(3), DATA_TYPE nvarchar(128), CHARACTER_MAXIMUM_LENGTH int, CHARACTER_OCTET_LENGTH int, NUMERIC_PRECISION tinyint, NUMERIC_PRECISION_RADIX smallint, NUMERIC_SCALE int, DATETIME_PRECISION smallint, CHARACTER_SET_CATALOG nvarchar(128), CHARACTER_SET_SCHEMA nvarchar(128), CHARACTER_SET_NAME nvarchar(128), COLLATION_CATALOG nvarchar(128), COLLATION_SCHEMA nvarchar(128), COLLATION_NAME nvarchar(128), DOMAIN_CATALOG nvarchar(128), DOMAIN_SCHEMA nvarchar(128), DOMAIN_NAME nvarchar(128)"
                Dim idents = If(sch = "temp", New List(Of Object()), Server.Query(c, "SELECT tbl, col FROM " & Q(sch) & ".__ident"))
                For Each tb In tables
                    For Each ci In Server.Query(c, "PRAGMA " & Q(sch) & ".table_xinfo(" & Q(CStr(tb(0))) & ")")
                        Dim ct = If(PragmaType(ToStr(ci(2))), New ColInfo With {.Type = "sql_variant"})
                        Dim isChar = ct.Type.Contains("char") OrElse ct.Type.Contains("text") OrElse ct.Type.Contains("binary") OrElse ct.Type = "image"
                        Dim isNum = DefaultPrec(ct) > 0 AndAlso Not ct.Type.Contains("date")
                        Dim isIdent = idents.Any(Function(z) CStr(z(0)).Equals(CStr(tb(0)), StringComparison.OrdinalIgnoreCase) AndAlso CStr(z(1)).Equals(CStr(ci(1)), StringComparison.OrdinalIgnoreCase))
                        rows.Add(New Object() {canonDb, "dbo", tb(0), ci(1), CLng(ci(0)) + 1, If(ci(4) Is DBNull.Value, Nothing, "(" & ToStr(ci(4)) & ")"), If(CLng(ci(3)) = 0 AndAlso Not isIdent, "YES", "NO"), ct.Type,
                                 If(isChar, CObj(ct.Length), Nothing), If(isChar, CObj(If(ct.Length < 0, -1, If(ct.Type.StartsWith("n"), ct.Length * 2, ct.Length))), Nothing),
                                 If(isNum, CObj(DefaultPrec(ct)), Nothing), If(isNum, CObj(If(ct.Type = "float" OrElse ct.Type = "real", 2, 10)), Nothing), If(isNum, CObj(If(ct.Type = "decimal" OrElse ct.Type = "numeric", ct.Scale, If(ct.Type.Contains("money"), 4, 0))), Nothing),
                                 If(ct.Type.Contains("date"), CObj(If(ct.Type = "date" OrElse ct.Type = "smalldatetime", 0, 3)), Nothing),
                                 Nothing, Nothing, If(isChar AndAlso Not ct.Type.Contains("binary"), If(ct.Type.StartsWith("n"), "UNICODE", "iso_1"), Nothing), Nothing, Nothing, If(isChar AndAlso Not ct.Type.Contains("binary"), "SQL_Latin1_General_CP1_CI_AS", Nothing), Nothing, Nothing, Nothing})
                    Next
                Next
            Case Else
                Throw New SqlError(208, "Invalid object name '" & view & "'.")
        End Select
        Server.Exec(c, "DROP TABLE IF EXISTS temp." & Q(full))
        Server.Exec(c, "CREATE TEMP TABLE " & Q(full) & " (" & cols & ")")
        If rows.Count = 0 Then Return
        Using cmd = c.CreateCommand()
            Dim n = rows(0).Length
            cmd.CommandText = "INSERT INTO temp." & Q(full) & " VALUES(" & String.Join(",", Enumerable.Range(0, n).Select(Function(k) "@c" & k)) & ")"
            For k = 0 To n - 1
                cmd.Parameters.Add(New SqliteParameter("@c" & k, DBNull.Value))
            Next
            For Each r In rows
                For k = 0 To n - 1
                    cmd.Parameters(k).Value = If(ToSqlite(r(k)), DBNull.Value)
                Next
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub
End Module
