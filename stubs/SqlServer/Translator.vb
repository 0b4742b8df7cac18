' Stands in for SQL Server: T-SQL tokens, the T-SQL -> SQLite rewrite, and the T-SQL built-in functions on SQLite.
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite

Public Enum TK
    Word
    Ident
    Str
    Num
    Var
    Op
    LP
    RP
    Comma
    Semi
    Dot
End Enum

Public Class Tok
    Public Kind As TK
    Public Text As String
    Sub New(k As TK, t As String)
        Kind = k : Text = t
    End Sub
    ReadOnly Property Up As String
        Get
            Return If(Kind = TK.Word, Text.ToUpperInvariant, "")
        End Get
    End Property
    Function Is1(ParamArray words As String()) As Boolean
        If Kind <> TK.Word Then Return False
        Dim u = Up
        For Each w In words
            If u = w Then Return True
        Next
        Return False
    End Function
    ''' <summary>Name value of a word or bracketed identifier.</summary>
    ReadOnly Property Name As String
        Get
            Return Text
        End Get
    End Property
    ReadOnly Property IsName As Boolean
        Get
            Return Kind = TK.Word OrElse Kind = TK.Ident
        End Get
    End Property
    Public Overrides Function ToString() As String
        Return Emit()
    End Function
    Function Emit() As String
        Select Case Kind
            Case TK.Ident : Return """" & Text.Replace("""", """""") & """"
            Case TK.Str : Return "'" & Text.Replace("'", "''") & "'"
            Case Else : Return Text
        End Select
    End Function
End Class

Public Module Lexer
    Public Function Lex(sql As String) As List(Of Tok)
        Dim r As New List(Of Tok)
        Dim i = 0, n = sql.Length
        While i < n
            Dim c = sql(i)
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso i + 1 < n AndAlso sql(i + 1) = "-"c Then
                While i < n AndAlso sql(i) <> vbLf : i += 1 : End While
            ElseIf c = "/"c AndAlso i + 1 < n AndAlso sql(i + 1) = "*"c Then
                Dim e = sql.IndexOf("*/", i + 2)
                i = If(e < 0, n, e + 2)
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso sql(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1
                Dim sb As New StringBuilder
                i += 1
                While i < n
                    If sql(i) = "'"c Then
                        If i + 1 < n AndAlso sql(i + 1) = "'"c Then
                            sb.Append("'"c) : i += 2
                        Else
                            i += 1 : Exit While
                        End If
                    Else
                        sb.Append(sql(i)) : i += 1
                    End If
                End While
                r.Add(New Tok(TK.Str, sb.ToString))
            ElseIf c = "["c Then
                Dim e = sql.IndexOf("]"c, i + 1)
                If e < 0 Then e = n
                While e + 1 < n AndAlso sql(e + 1) = "]"c
                    e = sql.IndexOf("]"c, e + 2)
                    If e < 0 Then e = n : Exit While
                End While
                r.Add(New Tok(TK.Ident, sql.Substring(i + 1, Math.Min(e, n) - i - 1).Replace("]]", "]")))
                i = e + 1
            ElseIf c = """"c Then
                Dim e = sql.IndexOf(""""c, i + 1)
                If e < 0 Then e = n
                r.Add(New Tok(TK.Ident, sql.Substring(i + 1, e - i - 1)))
                i = e + 1
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
                Dim s = i
                If c = "0"c AndAlso i + 1 < n AndAlso (sql(i + 1) = "x"c OrElse sql(i + 1) = "X"c) Then
                    i += 2
                    While i < n AndAlso Uri.IsHexDigit(sql(i)) : i += 1 : End While
                    ' The hex digits go into a SQLite X'..' blob literal as written; SQL Server
                    ' accepts an odd digit count (0x1 reads as 0x01), while SQLite rejects X'1'.
                    r.Add(New Tok(TK.Num, "X'" & sql.Substring(s + 2, i - s - 2) & "'"))
                    Continue While
                End If
                While i < n AndAlso (Char.IsDigit(sql(i)) OrElse sql(i) = "."c) : i += 1 : End While
                If i < n AndAlso (sql(i) = "e"c OrElse sql(i) = "E"c) AndAlso i + 1 < n AndAlso (Char.IsDigit(sql(i + 1)) OrElse sql(i + 1) = "-"c OrElse sql(i + 1) = "+"c) Then
                    i += 2
                    While i < n AndAlso Char.IsDigit(sql(i)) : i += 1 : End While
                End If
                r.Add(New Tok(TK.Num, sql.Substring(s, i - s)))
            ElseIf c = "@"c OrElse c = "#"c OrElse Char.IsLetter(c) OrElse c = "_"c OrElse c = "$"c Then
                Dim s = i
                i += 1
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c OrElse sql(i) = "@"c OrElse sql(i) = "#"c OrElse sql(i) = "$"c) : i += 1 : End While
                Dim w = sql.Substring(s, i - s)
                r.Add(New Tok(If(c = "@"c, TK.Var, TK.Word), w))
            ElseIf c = "("c Then
                r.Add(New Tok(TK.LP, "(")) : i += 1
            ElseIf c = ")"c Then
                r.Add(New Tok(TK.RP, ")")) : i += 1
            ElseIf c = ","c Then
                r.Add(New Tok(TK.Comma, ",")) : i += 1
            ElseIf c = ";"c Then
                r.Add(New Tok(TK.Semi, ";")) : i += 1
            ElseIf c = "."c Then
                r.Add(New Tok(TK.Dot, ".")) : i += 1
            Else
                Dim two = If(i + 1 < n, sql.Substring(i, 2), "")
                If two = "<>" OrElse two = "!=" OrElse two = ">=" OrElse two = "<=" OrElse two = "+=" OrElse two = "-=" OrElse two = "*=" OrElse two = "||" OrElse two = "!<" OrElse two = "!>" Then
                    r.Add(New Tok(TK.Op, two)) : i += 2
                Else
                    r.Add(New Tok(TK.Op, c.ToString)) : i += 1
                End If
            End If
        End While
        Return r
    End Function

    Public Function Join(t As IEnumerable(Of Tok)) As String
        Dim sb As New StringBuilder
        For Each x In t
            If sb.Length > 0 Then sb.Append(" "c)
            sb.Append(x.Emit())
        Next
        Return sb.ToString
    End Function

    ''' <summary>Index of the matching ")" for the "(" at i.</summary>
    Public Function Close(t As List(Of Tok), i As Integer) As Integer
        Dim d = 0
        For j = i To t.Count - 1
            If t(j).Kind = TK.LP Then d += 1
            If t(j).Kind = TK.RP Then d -= 1 : If d = 0 Then Return j
        Next
        Return t.Count - 1
    End Function

    ''' <summary>Splits t(from..to) at top-level commas.</summary>
    Public Function SplitCommas(t As List(Of Tok), from As Integer, [to] As Integer) As List(Of List(Of Tok))
        Dim r As New List(Of List(Of Tok)), cur As New List(Of Tok), d = 0
        For j = from To [to]
            Dim x = t(j)
            If x.Kind = TK.LP Then d += 1
            If x.Kind = TK.RP Then d -= 1
            If x.Kind = TK.Comma AndAlso d = 0 Then
                r.Add(cur) : cur = New List(Of Tok)
            Else
                cur.Add(x)
            End If
        Next
        If cur.Count > 0 OrElse r.Count > 0 Then r.Add(cur)
        Return r
    End Function
End Module

''' <summary>Value conversions shared by the server.</summary>
Public Module Conv
    Public ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private ReadOnly DateRx As New Regex("^\s*(\d{4})[-/.](\d{1,2})[-/.](\d{1,2})(?:[ T]+(\d{1,2}):(\d{2})(?::(\d{2})(?:\.(\d+))?)?\s*([AaPp][Mm])?)?\s*$")
    Private ReadOnly DateRx2 As New Regex("^\s*(\d{1,2})[-/.](\d{1,2})[-/.](\d{4})(?:\s+(\d{1,2}):(\d{2})(?::(\d{2})(?:\.(\d+))?)?\s*([AaPp][Mm])?)?\s*$")

    Public Function ParseDate(s As String, ByRef d As DateTime) As Boolean
        Dim m = DateRx.Match(s)
        Dim y, mo, da As Integer
        If m.Success Then
            y = CInt(m.Groups(1).Value) : mo = CInt(m.Groups(2).Value) : da = CInt(m.Groups(3).Value)
        Else
            m = DateRx2.Match(s)
            If Not m.Success Then
                Return DateTime.TryParse(s, Inv, DateTimeStyles.AllowWhiteSpaces, d) AndAlso Regex.IsMatch(s, "[A-Za-z]{3}") AndAlso Regex.IsMatch(s, "\d")
            End If
            mo = CInt(m.Groups(1).Value) : da = CInt(m.Groups(2).Value) : y = CInt(m.Groups(3).Value)
        End If
        If mo < 1 OrElse mo > 12 OrElse da < 1 OrElse da > DateTime.DaysInMonth(y, mo) Then Return False
        d = New DateTime(y, mo, da)
        If m.Groups(4).Success Then
            Dim h = CInt(m.Groups(4).Value)
            If m.Groups(8).Success Then
                Dim pm = m.Groups(8).Value.ToUpper = "PM"
                If h = 12 Then h = 0
                If pm Then h += 12
            End If
            d = d.AddHours(h).AddMinutes(CInt(m.Groups(5).Value))
            If m.Groups(6).Success Then d = d.AddSeconds(CInt(m.Groups(6).Value))
            If m.Groups(7).Success Then d = d.AddMilliseconds(CDbl("0." & m.Groups(7).Value) * 1000)
        End If
        Return True
    End Function
    Private ReadOnly StoredDate As New Regex("^\d{4}-\d{2}-\d{2} \d{2}:\d{2}:\d{2}(\.\d{3})?$")
    ''' <summary>The collation of string literals (LiteralCollation): case and trailing spaces ignored, as *_CI_AS; a
    ''' datetime (its stored text) compared with a literal that reads as a date ('31 March 2025') compares with that
    ''' date, as SQL Server converts the literal to the column's datetime.</summary>
    Public Function CompareCI(a As String, b As String) As Integer
        Dim d As DateTime
        If Stored(a) AndAlso Not Stored(b) AndAlso ParseDate(b, d) Then b = DateText(d)
        If Stored(b) AndAlso Not Stored(a) AndAlso ParseDate(a, d) Then a = DateText(d)
        ' Comparison is ordinal after case folding, which orders by code point; SQL Server's
        ' *_CI_AS collations order by dictionary rules, so punctuation and accented letters can
        ' sort differently.
        Return String.Compare(a.TrimEnd(" "c), b.TrimEnd(" "c), StringComparison.OrdinalIgnoreCase)
    End Function
    Private Function Stored(s As String) As Boolean
        Return (s.Length = 19 OrElse s.Length = 23) AndAlso StoredDate.IsMatch(s)
    End Function
    Public Function DateText(d As DateTime) As String
        Return d.ToString(If(d.Millisecond = 0, "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.fff"), Inv)
    End Function
    Public Function TryDate(v As Object, ByRef d As DateTime) As Boolean
        If TypeOf v Is DateTime Then d = CDate(v) : Return True
        If TypeOf v Is String Then Return ParseDate(CStr(v), d)
        If TypeOf v Is Double OrElse TypeOf v Is Long Then d = New DateTime(1900, 1, 1).AddDays(CDbl(v)) : Return True
        Return False
    End Function
    Public Function ToLong(v As Object) As Long
        If TypeOf v Is Long Then Return CLng(v)
        If TypeOf v Is Boolean Then Return If(CBool(v), 1, 0)
        If TypeOf v Is String Then
            Dim s = CStr(v).Trim
            If s.Equals("true", StringComparison.OrdinalIgnoreCase) Then Return 1
            If s.Equals("false", StringComparison.OrdinalIgnoreCase) Then Return 0
            Return CLng(Decimal.Parse(s, NumberStyles.Float, Inv))
        End If
        Return CLng(Math.Truncate(Convert.ToDecimal(v, Inv)))
    End Function
    Public Function ToDec(v As Object) As Decimal
        If TypeOf v Is Double Then Return CDec(Math.Round(CDbl(v), 10))
        If TypeOf v Is String Then Return Decimal.Parse(CStr(v).Trim, NumberStyles.Float, Inv)
        If TypeOf v Is Boolean Then Return If(CBool(v), 1D, 0D)
        Return Convert.ToDecimal(v, Inv)
    End Function
    Public Function ToDbl(v As Object) As Double
        If TypeOf v Is String Then Return Double.Parse(CStr(v).Trim, NumberStyles.Float, Inv)
        Return Convert.ToDouble(v, Inv)
    End Function
    Public Function ToBool(v As Object) As Boolean
        If TypeOf v Is Boolean Then Return CBool(v)
        If TypeOf v Is String Then
            Dim s = CStr(v).Trim
            If s.Equals("true", StringComparison.OrdinalIgnoreCase) Then Return True
            If s.Equals("false", StringComparison.OrdinalIgnoreCase) OrElse s = "" Then Return False
        End If
        Return ToDbl(v) <> 0
    End Function
    Public Function ToStr(v As Object) As String
        If TypeOf v Is Double Then Return CDbl(v).ToString("0.############", Inv)
        If TypeOf v Is DateTime Then Return DateText(CDate(v))
        If TypeOf v Is Byte() Then Return Encoding.UTF8.GetString(CType(v, Byte()))
        If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
        Return Convert.ToString(v, Inv)
    End Function
    Public Function IsNum(v As Object) As Boolean
        Return TypeOf v Is Long OrElse TypeOf v Is Double OrElse TypeOf v Is Decimal OrElse TypeOf v Is Integer
    End Function
    ''' <summary>Value as bound into SQLite.</summary>
    Public Function ToSqlite(v As Object) As Object
        If v Is Nothing Then Return DBNull.Value
        If TypeOf v Is Decimal Then Return CDbl(CDec(v))
        If TypeOf v Is DateTime Then Return DateText(CDate(v))
        If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
        If TypeOf v Is Guid Then Return v.ToString
        If TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte Then Return CLng(v)
        Return v
    End Function
End Module

''' <summary>Rewrites one T-SQL statement (as tokens) into SQLite SQL.</summary>
Public Class Translator
    Public ReadOnly Databases As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly Catalogs As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Public CurrentDb As String

    Private Shared ReadOnly CatalogNames As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "sysobjects", "syscomments", "sysprocesses", "sysdatabases", "syscolumns", "sysusers", "syslogins"}

    Public Function Translate(t As List(Of Tok)) As String
        Dim x = New List(Of Tok)(t)
        Names(x)
        Hints(x)
        TypedNames(x)
        Literals(x)
        SelectAssignAlias(x)
        ForXml(x)
        Funcs(x)
        Top(x)
        CaseTerms(x)
        Plus(x, 0, x.Count - 1)
        UpdateFrom(x)
        Misc(x)
        LiteralCollation(x)
        Return Join(x)
    End Function

    ''' <summary>Dotted names: drop dbo, map db.dbo.t to an attached schema, sys.* to catalog tables.</summary>
    Private Sub Names(x As List(Of Tok))
        Dim i = 0
        While i < x.Count
            If Not x(i).IsName OrElse (i > 0 AndAlso x(i - 1).Kind = TK.Dot) Then i += 1 : Continue While
            Dim parts As New List(Of String) From {x(i).Text}
            Dim j = i + 1
            While j < x.Count AndAlso x(j).Kind = TK.Dot
                If j + 1 < x.Count AndAlso x(j + 1).IsName Then
                    parts.Add(x(j + 1).Text) : j += 2
                ElseIf j + 1 < x.Count AndAlso x(j + 1).Kind = TK.Dot Then
                    parts.Add("") : j += 1
                Else
                    Exit While
                End If
            End While
            Dim repl As List(Of Tok) = Nothing
            Dim si = parts.FindIndex(Function(p) p.Equals("sys", StringComparison.OrdinalIgnoreCase) OrElse p.Equals("INFORMATION_SCHEMA", StringComparison.OrdinalIgnoreCase))
            If si >= 0 AndAlso si + 1 < parts.Count AndAlso si <= 1 Then
                Dim db = If(si = 1, parts(0), "")
                Dim nm = If(parts(si).ToLower = "sys", "sys.", "INFORMATION_SCHEMA.") & parts(si + 1).ToLower
                If nm.StartsWith("INFORMATION_SCHEMA.") Then nm = "INFORMATION_SCHEMA." & parts(si + 1).ToUpper
                Dim full = If(db <> "" AndAlso Not db.Equals(CurrentDb, StringComparison.OrdinalIgnoreCase), db.ToLower & "." & nm, nm)
                Catalogs.Add(full)
                repl = New List(Of Tok) From {New Tok(TK.Ident, full)}
                For k = si + 2 To parts.Count - 1
                    repl.Add(New Tok(TK.Dot, ".")) : repl.Add(New Tok(TK.Ident, parts(k)))
                Next
            ElseIf parts.Count >= 2 AndAlso (parts(1) = "" OrElse parts(1).Equals("dbo", StringComparison.OrdinalIgnoreCase)) AndAlso parts.Count >= 3 Then
                Dim db = parts(0)
                repl = New List(Of Tok)
                If CatalogNames.Contains(parts(2)) Then
                    Dim full = If(db.Equals(CurrentDb, StringComparison.OrdinalIgnoreCase), "", db.ToLower & ".") & "sys." & parts(2).ToLower
                    Catalogs.Add(full)
                    repl.Add(New Tok(TK.Ident, full))
                Else
                    If Not db.Equals(CurrentDb, StringComparison.OrdinalIgnoreCase) Then
                        Databases.Add(db.ToLower)
                        repl.Add(New Tok(TK.Ident, db.ToLower)) : repl.Add(New Tok(TK.Dot, "."))
                    End If
                    repl.Add(New Tok(TK.Ident, parts(2)))
                End If
                For k = 3 To parts.Count - 1
                    repl.Add(New Tok(TK.Dot, ".")) : repl.Add(New Tok(TK.Ident, parts(k)))
                Next
            ElseIf parts.Count >= 2 AndAlso parts(0).Equals("dbo", StringComparison.OrdinalIgnoreCase) Then
                repl = New List(Of Tok) From {New Tok(TK.Ident, If(CatalogNames.Contains(parts(1)), "sys." & parts(1).ToLower, parts(1)))}
                If CatalogNames.Contains(parts(1)) Then Catalogs.Add("sys." & parts(1).ToLower) ' dbo.sysobjects, as SQL Server resolves it
                For k = 2 To parts.Count - 1
                    repl.Add(New Tok(TK.Dot, ".")) : repl.Add(New Tok(TK.Ident, parts(k)))
                Next
            ElseIf parts.Count = 1 AndAlso CatalogNames.Contains(parts(0)) AndAlso x(i).Kind = TK.Word AndAlso Not (j < x.Count AndAlso x(j).Kind = TK.LP) Then
                Catalogs.Add("sys." & parts(0).ToLower)
                repl = New List(Of Tok) From {New Tok(TK.Ident, "sys." & parts(0).ToLower)}
            End If
            If repl IsNot Nothing Then
                x.RemoveRange(i, j - i) : x.InsertRange(i, repl) : i += repl.Count
            Else
                i = j
            End If
        End While
    End Sub

    ''' <summary>WITH (NOLOCK) hints, COLLATE clauses.</summary>
    Private Sub Hints(x As List(Of Tok))
        Dim i = 0
        While i < x.Count
            ' Table hints such as NOLOCK, UPDLOCK, HOLDLOCK and INDEX are removed and have no
            ' effect here. COLLATE and its collation name are dropped too, so literals use only
            ' the CI collation added later. SQL Server applies both the hint and the named
            ' collation.
            If x(i).Is1("WITH") AndAlso i + 2 < x.Count AndAlso x(i + 1).Kind = TK.LP AndAlso x(i + 2).Is1("NOLOCK", "READUNCOMMITTED", "ROWLOCK", "UPDLOCK", "HOLDLOCK", "NOWAIT", "TABLOCK", "TABLOCKX", "READPAST", "XLOCK", "PAGLOCK", "INDEX") Then
                x.RemoveRange(i, Close(x, i + 1) - i + 1) : Continue While
            End If
            If x(i).Kind = TK.LP AndAlso i + 2 < x.Count AndAlso x(i + 1).Is1("NOLOCK") AndAlso x(i + 2).Kind = TK.RP Then
                x.RemoveRange(i, 3) : Continue While
            End If
            If x(i).Is1("COLLATE") AndAlso i + 1 < x.Count Then
                x.RemoveRange(i, 2) : Continue While
            End If
            i += 1
        End While
    End Sub

    ''' <summary>A select item that is a bare column (col, t.col) -> col AS "col" as written: SQL Server names such a
    ''' result column as the query writes it and binds an ORDER BY name to it before the FROM tables; SQLite names it
    ''' as the table declares it and binds ORDER BY only to AS aliases (a name in two joined tables is ambiguous).</summary>
    Private Sub TypedNames(x As List(Of Tok))
        Dim i = -1
        While i < x.Count - 1
            i += 1
            If Not x(i).Is1("SELECT") Then Continue While
            Dim d = 0, s = i + 1, j = i + 1
            Do
                Dim t = If(j < x.Count, x(j), Nothing)
                If t IsNot Nothing Then d += If(t.Kind = TK.LP, 1, If(t.Kind = TK.RP, -1, 0))
                If t IsNot Nothing AndAlso d >= 0 AndAlso Not (d = 0 AndAlso (t.Kind = TK.Comma OrElse t.Kind = TK.Semi OrElse t.Is1("FROM", "INTO", "WHERE", "GROUP", "ORDER", "HAVING", "UNION", "EXCEPT", "INTERSECT", "FOR", "OPTION"))) Then j += 1 : Continue Do
                If s < j AndAlso x(s).Is1("DISTINCT", "ALL") Then s += 1
                If s + 1 < j AndAlso x(s).Is1("TOP") Then s += If(x(s + 1).Kind = TK.LP, Close(x, s + 1) - s + 1, 2)
                If s < j AndAlso (j - s) Mod 2 = 1 AndAlso Enumerable.Range(s, j - s).All(Function(k) If((k - s) Mod 2 = 0, x(k).IsName, x(k).Kind = TK.Dot)) Then
                    x.InsertRange(j, {New Tok(TK.Word, "AS"), New Tok(TK.Ident, x(j - 1).Text)}) : j += 2
                End If
                If t Is Nothing OrElse t.Kind <> TK.Comma OrElse d <> 0 Then Exit Do
                j += 1 : s = j
            Loop
        End While
    End Sub

    ''' <summary>Date-looking strings to the stored form, 'True'/'False' to 1/0, AS 'alias'.</summary>
    Private Sub Literals(x As List(Of Tok))
        For i = 0 To x.Count - 1
            Dim t = x(i)
            If t.Kind = TK.Str Then
                If i > 0 AndAlso x(i - 1).Is1("AS") Then x(i) = New Tok(TK.Ident, t.Text) : Continue For
                If i + 1 < x.Count AndAlso x(i + 1).Kind = TK.Op AndAlso x(i + 1).Text = "=" AndAlso i > 0 AndAlso (x(i - 1).Is1("SELECT") OrElse x(i - 1).Kind = TK.Comma) Then
                    x(i) = New Tok(TK.Ident, t.Text) : Continue For
                End If
                Dim d As DateTime
                If t.Text.Length >= 8 AndAlso t.Text.Length <= 30 AndAlso YearFirst.IsMatch(t.Text) AndAlso ParseDate(t.Text, d) Then
                    x(i) = New Tok(TK.Str, DateText(d))
                ElseIf t.Text.Equals("True", StringComparison.OrdinalIgnoreCase) AndAlso IsCompare(x, i) Then
                    x(i) = New Tok(TK.Num, "1")
                ElseIf t.Text.Equals("False", StringComparison.OrdinalIgnoreCase) AndAlso IsCompare(x, i) Then
                    x(i) = New Tok(TK.Num, "0")
                End If
            End If
        Next
    End Sub
    Private Shared ReadOnly YearFirst As New Regex("^\s*\d{4}[-/.]\d")
    ''' <summary>String literals compare as SQL Server's *_CI_AS collation does (case and trailing spaces ignored).</summary>
    Private Sub LiteralCollation(x As List(Of Tok))
        For i = x.Count - 1 To 0 Step -1
            If x(i).Kind = TK.Str Then x.InsertRange(i + 1, {New Tok(TK.Word, "COLLATE"), New Tok(TK.Word, "CI")})
        Next
    End Sub
    Private Shared Function IsCompare(x As List(Of Tok), i As Integer) As Boolean
        Dim p = If(i > 0, x(i - 1), Nothing), n = If(i + 1 < x.Count, x(i + 1), Nothing)
        Return (p IsNot Nothing AndAlso p.Kind = TK.Op AndAlso "=<>!=".Contains(p.Text)) OrElse (n IsNot Nothing AndAlso n.Kind = TK.Op AndAlso "=<>!=".Contains(n.Text)) _
            OrElse (p IsNot Nothing AndAlso (p.Kind = TK.Comma OrElse p.Kind = TK.LP) AndAlso n IsNot Nothing AndAlso (n.Kind = TK.Comma OrElse n.Kind = TK.RP) AndAlso IsInValues(x, i))
    End Function
    Private Shared Function IsInValues(x As List(Of Tok), i As Integer) As Boolean
        For j = i - 1 To 0 Step -1
            If x(j).Is1("VALUES") Then Return True
            If x(j).Is1("SELECT", "WHERE", "FROM", "SET") Then Return False
        Next
        Return False
    End Function

    ''' <summary>SELECT alias = expr  ->  expr AS alias (not for @variables).</summary>
    Private Sub SelectAssignAlias(x As List(Of Tok))
        For i = 0 To x.Count - 3
            If (x(i).Is1("SELECT", "DISTINCT") OrElse x(i).Kind = TK.Comma) AndAlso x(i + 1).IsName AndAlso Not x(i + 1).Is1("CASE", "NULL", "DISTINCT", "TOP") AndAlso x(i + 2).Kind = TK.Op AndAlso x(i + 2).Text = "=" AndAlso InSelectList(x, i) Then
                Dim alias1 = x(i + 1)
                ' find end of this select item
                Dim d = 0, e = i + 3
                While e < x.Count
                    If x(e).Kind = TK.LP Then d += 1
                    If x(e).Kind = TK.RP Then
                        If d = 0 Then Exit While
                        d -= 1
                    End If
                    If d = 0 AndAlso (x(e).Kind = TK.Comma OrElse x(e).Is1("FROM", "WHERE", "INTO", "UNION", "ORDER", "GROUP")) Then Exit While
                    e += 1
                End While
                x.Insert(e, New Tok(TK.Ident, alias1.Text)) : x.Insert(e, New Tok(TK.Word, "AS"))
                x.RemoveRange(i + 1, 2)
            End If
        Next
    End Sub
    Private Shared Function InSelectList(x As List(Of Tok), i As Integer) As Boolean
        Dim d = 0
        For j = i To 0 Step -1
            If x(j).Kind = TK.RP Then d += 1
            If x(j).Kind = TK.LP Then
                If d = 0 Then Return False
                d -= 1
            End If
            If d = 0 Then
                If x(j).Is1("SELECT") Then Return True
                If x(j).Is1("FROM", "WHERE", "SET", "VALUES", "ON", "BY", "HAVING") Then Return False
            End If
        Next
        Return False
    End Function

    ''' <summary>STUFF((SELECT expr FROM ... FOR XML PATH('')[, TYPE]).value(...)...) -> group_concat.</summary>
    Private Sub ForXml(x As List(Of Tok))
        For i = 0 To x.Count - 4
            If x(i).Is1("FOR") AndAlso x(i + 1).Is1("XML") AndAlso x(i + 2).Is1("PATH") Then
                ' find the opening ( of the subquery
                Dim d = 0, s = -1
                For j = i - 1 To 0 Step -1
                    If x(j).Kind = TK.RP Then d += 1
                    If x(j).Kind = TK.LP Then
                        If d = 0 Then s = j : Exit For
                        d -= 1
                    End If
                Next
                If s < 0 OrElse Not x(s + 1).Is1("SELECT") Then Continue For
                Dim e = Close(x, s)
                ' select list end = FROM at depth 0
                Dim f = -1 : d = 0
                For j = s + 2 To i - 1
                    If x(j).Kind = TK.LP Then d += 1
                    If x(j).Kind = TK.RP Then d -= 1
                    If d = 0 AndAlso x(j).Is1("FROM") Then f = j : Exit For
                Next
                If f < 0 Then f = i
                Dim tail = e + 1
                ' drop .value('.', 'NVARCHAR(MAX)') after the subquery
                If tail < x.Count AndAlso x(tail).Kind = TK.Dot AndAlso tail + 2 < x.Count AndAlso x(tail + 2).Kind = TK.LP Then x.RemoveRange(tail, Close(x, tail + 2) - tail + 1)
                x.RemoveRange(i, e - i) ' FOR XML PATH(..) [, TYPE]
                x.Insert(f, New Tok(TK.RP, ")"))
                x.Insert(f, New Tok(TK.Str, ""))
                x.Insert(f, New Tok(TK.Comma, ","))
                x.InsertRange(s + 2, {New Tok(TK.Word, "group_concat"), New Tok(TK.LP, "(")})
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' DATALENGTH becomes SQLite length, which counts the characters of text, so DATALENGTH(N'ab')
    ''' gives 2 here; SQL Server counts bytes and gives 4.
    ''' </summary>
    Private Shared ReadOnly Renames As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"ISNULL", "ifnull"}, {"LEN", "t_len"}, {"SUBSTRING", "t_substring"}, {"LEFT", "t_left"}, {"RIGHT", "t_right"},
        {"GETDATE", "getdate"}, {"SYSDATETIME", "getdate"}, {"CURRENT_TIMESTAMP", "getdate"}, {"FORMAT", "t_format"}, {"STR", "t_str"}, {"ROUND", "t_round"},
        {"CHARINDEX", "t_charindex"}, {"DATALENGTH", "length"}, {"COUNT_BIG", "count"}, {"OBJECT_ID", "t_object_id"},
        {"DATABASEPROPERTYEX", "t_dbprop"}, {"CEILING", "t_ceiling"}, {"FLOOR", "t_floor"}, {"SPACE", "t_space"},
        {"REPLICATE", "t_replicate"}, {"STUFF", "t_stuff"}, {"YEAR", "t_year"}, {"MONTH", "t_month"}, {"DAY", "t_day"},
        {"NEWID", "newid"}, {"ISNUMERIC", "t_isnumeric"}, {"DB_ID", "t_db_id"}, {"DB_NAME", "t_db_name"}, {"OBJECT_NAME", "t_object_name"},
        {"TYPE_NAME", "t_type_name"}, {"SCHEMA_NAME", "t_schema_name"}, {"OBJECT_SCHEMA_NAME", "t_schema_name"}, {"SUSER_SNAME", "t_suser"},
        {"USER_NAME", "t_suser"}, {"HOST_NAME", "t_host"}, {"OBJECTPROPERTY", "t_objprop"}, {"OBJECT_DEFINITION", "t_object_definition"},
        {"FILE_NAME", "t_file_name"}, {"COL_NAME", "t_col_name"}, {"SCOPE_IDENTITY", "t_identity"}, {"IDENT_CURRENT", "t_ident_current"},
        {"ERROR_MESSAGE", "t_error_message"}, {"ERROR_NUMBER", "t_error_number"}, {"ERROR_LINE", "t_zero"}, {"ERROR_SEVERITY", "t_zero"}, {"ERROR_STATE", "t_zero"}, {"ERROR_PROCEDURE", "t_null"},
        {"SERVERPROPERTY", "t_serverproperty"}, {"SQUARE", "t_square"}, {"POWER", "t_power"}, {"ASCII", "unicode"}, {"UNICODE", "unicode"}, {"NCHAR", "char"}, {"CHAR", "char"}, {"SIGN", "sign"}, {"REVERSE", "t_reverse"}, {"PATINDEX", "t_patindex"}, {"QUOTENAME", "t_quotename"}, {"EOMONTH", "t_eomonth"},
        {"IDENTITYPROPERTY", "t_identityproperty"}, {"COL_LENGTH", "t_col_length"}}

    ''' <summary>Built-in functions, CONVERT/CAST, DATE* parts, @@ globals.</summary>
    Private Sub Funcs(x As List(Of Tok))
        For i = x.Count - 1 To 0 Step -1
            Dim t = x(i)
            If t.Kind = TK.Var AndAlso t.Text.StartsWith("@@") Then
                Select Case t.Text.ToUpper
                    ' @@IDENTITY and SCOPE_IDENTITY both read the session's last identity. SQL
                    ' Server keeps them apart, and only @@IDENTITY sees values inserted by
                    ' triggers.
                    Case "@@IDENTITY" : x(i) = New Tok(TK.Word, "t_identity()")
                    Case "@@ROWCOUNT" : x(i) = New Tok(TK.Word, "t_rowcount()")
                    Case "@@ERROR" : x(i) = New Tok(TK.Word, "t_error_number()")
                    Case "@@VERSION" : x(i) = New Tok(TK.Str, "Microsoft SQL Server 2012 (stand-in on SQLite)")
                    Case "@@SERVERNAME" : x(i) = New Tok(TK.Str, "SQLSTANDIN")
                    Case "@@SPID" : x(i) = New Tok(TK.Word, "t_spid()")
                    Case "@@TRANCOUNT" : x(i) = New Tok(TK.Word, "t_trancount()")
                    ' @@FETCH_STATUS is always -1 here, so the body of a WHILE @@FETCH_STATUS = 0
                    ' loop never runs; SQL Server gives 0 after each FETCH that returns a row.
                    Case "@@FETCH_STATUS" : x(i) = New Tok(TK.Num, "-1")
                End Select
                Continue For
            End If
            If t.Kind = TK.Word AndAlso (t.Up = "CURRENT_TIMESTAMP") Then x(i) = New Tok(TK.Word, "getdate()") : Continue For
            If t.Kind <> TK.Word OrElse i + 1 >= x.Count OrElse x(i + 1).Kind <> TK.LP Then Continue For
            If i > 0 AndAlso x(i - 1).Kind = TK.Dot Then Continue For
            Dim u = t.Up
            Dim e = Close(x, i + 1)
            Select Case u
                ' TRY_CONVERT and TRY_CAST go to the same t_convert as CONVERT, so a failed
                ' conversion raises an error here; in SQL Server the TRY_ forms give NULL instead.
                Case "CONVERT", "TRY_CONVERT"
                    Dim args = SplitCommas(x, i + 2, e - 1)
                    If args.Count < 2 Then Continue For
                    Dim ty = TypeText(args(0))
                    Dim repl As New List(Of Tok) From {New Tok(TK.Word, "t_convert"), New Tok(TK.LP, "("), New Tok(TK.Str, ty), New Tok(TK.Comma, ",")}
                    repl.AddRange(args(1))
                    If args.Count > 2 Then repl.Add(New Tok(TK.Comma, ",")) : repl.AddRange(args(2))
                    repl.Add(New Tok(TK.RP, ")"))
                    x.RemoveRange(i, e - i + 1) : x.InsertRange(i, repl)
                Case "CAST", "TRY_CAST"
                    Dim d = 0, a = -1
                    For j = i + 2 To e - 1
                        If x(j).Kind = TK.LP Then d += 1
                        If x(j).Kind = TK.RP Then d -= 1
                        If d = 0 AndAlso x(j).Is1("AS") Then a = j
                    Next
                    If a < 0 Then Continue For
                    Dim ty = TypeText(x.GetRange(a + 1, e - a - 1))
                    Dim repl As New List(Of Tok) From {New Tok(TK.Word, "t_convert"), New Tok(TK.LP, "("), New Tok(TK.Str, ty), New Tok(TK.Comma, ",")}
                    repl.AddRange(x.GetRange(i + 2, a - i - 2))
                    repl.Add(New Tok(TK.RP, ")"))
                    x.RemoveRange(i, e - i + 1) : x.InsertRange(i, repl)
                Case "DATEADD", "DATEDIFF", "DATEPART", "DATENAME"
                    If x(i + 2).IsName Then x(i + 2) = New Tok(TK.Str, x(i + 2).Text.ToLower)
                    x(i) = New Tok(TK.Word, "t_" & u.ToLower)
                Case "IIF"
                    x(i) = New Tok(TK.Word, "iif")
                Case "OPENROWSET"
                    ' OPENROWSET(BULK 'file', SINGLE_BLOB) -> a one-row table holding the file's bytes
                    Dim args = SplitCommas(x, i + 2, e - 1)
                    Dim f = args(0).FirstOrDefault(Function(z) z.Kind = TK.Str)
                    If f Is Nothing Then Continue For
                    Dim repl As New List(Of Tok) From {New Tok(TK.LP, "("), New Tok(TK.Word, "SELECT"), New Tok(TK.Word, "t_readfile"), New Tok(TK.LP, "("), f, New Tok(TK.RP, ")"), New Tok(TK.Word, "AS"), New Tok(TK.Ident, "BulkColumn"), New Tok(TK.RP, ")")}
                    x.RemoveRange(i, e - i + 1) : x.InsertRange(i, repl)
                Case Else
                    Dim nn As String = Nothing
                    If Renames.TryGetValue(u, nn) Then x(i) = New Tok(TK.Word, nn)
            End Select
        Next
    End Sub
    Public Shared Function TypeText(t As List(Of Tok)) As String
        Return String.Join("", t.Select(Function(z) z.Text)).ToLower
    End Function

    Private Shared ReadOnly StopWords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "SELECT", "FROM", "WHERE", "AND", "OR", "NOT", "THEN", "ELSE", "WHEN", "END", "AS", "ON", "BETWEEN", "LIKE", "IS", "IN", "CASE",
        "ORDER", "GROUP", "BY", "HAVING", "SET", "VALUES", "UNION", "ALL", "DISTINCT", "TOP", "JOIN", "INNER", "LEFT", "RIGHT", "OUTER", "FULL", "CROSS",
        "INTO", "UPDATE", "DELETE", "INSERT", "ASC", "DESC", "EXISTS", "RETURN", "LIMIT", "WHILE", "IF", "PRINT", "ESCAPE", "OVER", "PARTITION", "EXEC", "EXECUTE", "DECLARE"}

    ''' <summary>CASE ... END beside an arithmetic operator -> (CASE ... END), so that Plus takes it whole as one term.</summary>
    Private Sub CaseTerms(x As List(Of Tok))
        Dim arith = Function(j As Integer) j >= 0 AndAlso j < x.Count AndAlso x(j).Kind = TK.Op AndAlso "+-*/%".Contains(x(j).Text)
        For i = x.Count - 1 To 0 Step -1
            If Not x(i).Is1("CASE") Then Continue For
            Dim d = 0, e = i
            For e = i To x.Count - 1
                If x(e).Is1("CASE") Then d += 1
                If x(e).Is1("END") Then d -= 1 : If d = 0 Then Exit For
            Next
            If e < x.Count AndAlso (arith(i - 1) OrElse arith(e + 1)) Then x.Insert(e + 1, New Tok(TK.RP, ")")) : x.Insert(i, New Tok(TK.LP, "("))
        Next
    End Sub

    ''' <summary>Rewrites a + b chains into t_add(a, b) so that strings concatenate and numbers add.</summary>
    Private Sub Plus(x As List(Of Tok), from As Integer, [to] As Integer)
        ' recurse into parentheses first (right to left keeps indices valid)
        Dim i = [to]
        While i >= from
            If x(i).Kind = TK.RP Then
                Dim d = 0, s = i
                While s >= from
                    If x(s).Kind = TK.RP Then d += 1
                    If x(s).Kind = TK.LP Then
                        d -= 1
                        If d = 0 Then Exit While
                    End If
                    s -= 1
                End While
                Plus(x, s + 1, i - 1)
                i = s - 1
            Else
                i -= 1
            End If
        End While
        ' recompute end after inner changes: find matching end at this level
        Dim e = from, dd = 0
        While e < x.Count
            If x(e).Kind = TK.LP Then dd += 1
            If x(e).Kind = TK.RP Then
                If dd = 0 Then Exit While
                dd -= 1
            End If
            e += 1
        End While
        ' split into spans at delimiters (depth 0), rewrite spans holding a binary +
        Dim spanStart = from, k = from
        dd = 0
        While k <= e
            Dim atEnd = k = e
            Dim tt = If(atEnd, Nothing, x(k))
            If Not atEnd Then
                If tt.Kind = TK.LP Then dd += 1
                If tt.Kind = TK.RP Then dd -= 1
            End If
            Dim isDelim = atEnd OrElse (dd = 0 AndAlso (tt.Kind = TK.Comma OrElse tt.Kind = TK.Semi OrElse (tt.Kind = TK.Op AndAlso tt.Text <> "+" AndAlso tt.Text <> "-" AndAlso tt.Text <> "*" AndAlso tt.Text <> "/" AndAlso tt.Text <> "%" AndAlso tt.Text <> "||" AndAlso tt.Text <> "&" AndAlso tt.Text <> "|" AndAlso tt.Text <> "^") OrElse (tt.Kind = TK.Word AndAlso StopWords.Contains(tt.Text))))
            If isDelim Then
                Dim n = RewriteSpan(x, spanStart, k - 1)
                k += n : e += n
                spanStart = k + 1
            End If
            k += 1
        End While
    End Sub
    ''' <summary>Returns the change in token count.</summary>
    Private Function RewriteSpan(x As List(Of Tok), s As Integer, e As Integer) As Integer
        If e <= s Then Return 0
        ' terms split at + and - at depth 0 (binary only)
        Dim ops As New List(Of Integer), d = 0, hasPlus = False
        For j = s To e
            If x(j).Kind = TK.LP Then d += 1
            If x(j).Kind = TK.RP Then d -= 1
            If d = 0 AndAlso x(j).Kind = TK.Op AndAlso (x(j).Text = "+" OrElse x(j).Text = "-") AndAlso j > s AndAlso Not (x(j - 1).Kind = TK.Op OrElse x(j - 1).Kind = TK.LP) Then
                ops.Add(j)
                If x(j).Text = "+" Then hasPlus = True
            End If
        Next
        If Not hasPlus Then Return 0
        ' a trailing column alias (expr + expr alias) stays outside the rewrite
        Dim tail = 0
        If e - 1 > s AndAlso x(e).IsName AndAlso Not StopWords.Contains(x(e).Text) AndAlso x(e - 1).Kind <> TK.Dot AndAlso x(e - 1).Kind <> TK.Op AndAlso ops.Count > 0 AndAlso ops.Last() < e - 1 Then
            tail = 1 : e -= 1
        End If
        Dim terms As New List(Of List(Of Tok)), prev = s
        For Each o In ops
            terms.Add(x.GetRange(prev, o - prev)) : prev = o + 1
        Next
        terms.Add(x.GetRange(prev, e - prev + 1))
        Dim acc As New List(Of Tok)(terms(0))
        For k = 0 To ops.Count - 1
            Dim nw As New List(Of Tok)
            If x(ops(k)).Text = "+" Then
                nw.Add(New Tok(TK.Word, "t_add")) : nw.Add(New Tok(TK.LP, "(")) : nw.AddRange(acc) : nw.Add(New Tok(TK.Comma, ",")) : nw.AddRange(terms(k + 1)) : nw.Add(New Tok(TK.RP, ")"))
            Else
                nw.Add(New Tok(TK.LP, "(")) : nw.AddRange(acc) : nw.Add(New Tok(TK.Op, "-")) : nw.AddRange(terms(k + 1)) : nw.Add(New Tok(TK.RP, ")"))
            End If
            acc = nw
        Next
        Dim oldLen = e - s + 1
        x.RemoveRange(s, oldLen) : x.InsertRange(s, acc)
        Return acc.Count - oldLen
    End Function

    ''' <summary>TOP (n) / TOP n -> LIMIT n at the end of that SELECT.</summary>
    Private Sub Top(x As List(Of Tok))
        Dim i = 0
        While i < x.Count
            If x(i).Is1("TOP") AndAlso i > 0 AndAlso x(i - 1).Is1("SELECT", "DISTINCT") Then
                Dim n As List(Of Tok), len As Integer
                If x(i + 1).Kind = TK.LP Then
                    Dim e = Close(x, i + 1) : n = x.GetRange(i + 2, e - i - 2) : len = e - i + 1
                Else
                    n = New List(Of Tok) From {x(i + 1)} : len = 2
                End If
                If i + len < x.Count AndAlso x(i + len).Is1("PERCENT") Then len += 1
                Dim pct = x(i + len - 1).Is1("PERCENT")
                x.RemoveRange(i, len)
                If x(i).Is1("WITH") AndAlso i + 1 < x.Count AndAlso x(i + 1).Is1("TIES") Then x.RemoveRange(i, 2)
                ' end of this select at depth 0
                Dim d = 0, j = i
                While j < x.Count
                    If x(j).Kind = TK.LP Then d += 1
                    If x(j).Kind = TK.RP Then
                        If d = 0 Then Exit While
                        d -= 1
                    End If
                    If d = 0 AndAlso (x(j).Kind = TK.Semi OrElse x(j).Is1("UNION", "EXCEPT", "INTERSECT")) Then Exit While
                    j += 1
                End While
                ' TOP n PERCENT adds no LIMIT, so every row comes back. WITH TIES was removed
                ' above, so rows tied with the last one are cut at n. SQL Server returns that
                ' share of the rows and keeps the ties.
                If Not pct Then
                    x.Insert(j, New Tok(TK.RP, ")")) : x.InsertRange(j, n) : x.Insert(j, New Tok(TK.LP, "(")) : x.Insert(j, New Tok(TK.Word, "LIMIT"))
                End If
            End If
            i += 1
        End While
    End Sub

    ''' <summary>UPDATE a SET ... FROM T a JOIN B b ON c WHERE w -> UPDATE T AS a SET ... FROM B b WHERE c AND w.</summary>
    Private Sub UpdateFrom(x As List(Of Tok))
        If x.Count < 4 OrElse Not x(0).Is1("UPDATE") Then Return
        Dim tk1 = 1
        While tk1 + 2 < x.Count AndAlso x(tk1 + 1).Kind = TK.Dot : tk1 += 2 : End While
        Dim target = x(tk1).Text
        Dim f = -1, d = 0
        For j = 2 To x.Count - 1
            If x(j).Kind = TK.LP Then d += 1
            If x(j).Kind = TK.RP Then d -= 1
            If d = 0 AndAlso x(j).Is1("FROM") Then f = j : Exit For
        Next
        If f < 0 Then SetNames(x) : Return
        ' find the target in the FROM list: a table whose alias or name is target
        Dim tStart = -1, tEnd = -1, tableToks As List(Of Tok) = Nothing
        d = 0
        Dim k = f + 1
        While k < x.Count
            If x(k).Kind = TK.LP Then d += 1
            If x(k).Kind = TK.RP Then d -= 1
            If d = 0 AndAlso x(k).IsName AndAlso (k = f + 1 OrElse x(k - 1).Is1("JOIN") OrElse x(k - 1).Kind = TK.Comma) Then
                ' table ref: name[.name] [AS] [alias]
                Dim s = k, p = k + 1
                While p + 1 < x.Count AndAlso x(p).Kind = TK.Dot : p += 2 : End While
                Dim nameEnd = p - 1
                Dim al As String = x(nameEnd).Text
                If p < x.Count AndAlso x(p).Is1("AS") Then p += 1
                If p < x.Count AndAlso x(p).IsName AndAlso Not StopWords.Contains(x(p).Text) AndAlso Not x(p).Is1("WITH") Then al = x(p).Text : p += 1
                If al.Equals(target, StringComparison.OrdinalIgnoreCase) OrElse x(nameEnd).Text.Equals(target, StringComparison.OrdinalIgnoreCase) Then
                    tStart = s : tEnd = p - 1 : tableToks = x.GetRange(s, nameEnd - s + 1)
                    Exit While
                End If
            End If
            k += 1
        End While
        If tStart < 0 Then SetNames(x) : Return
        ' remove target from FROM; if it was followed by JOIN, turn the first JOIN's ON into WHERE condition
        Dim onCond As List(Of Tok) = Nothing
        If tStart = f + 1 Then
            Dim nx = tEnd + 1
            ' skip join words
            Dim jw = nx
            While jw < x.Count AndAlso x(jw).Is1("INNER", "LEFT", "OUTER", "JOIN", "CROSS")
                jw += 1
            End While
            If nx < x.Count AndAlso x(nx).Kind = TK.Comma Then
                x.RemoveRange(tStart, nx - tStart + 1)
            ElseIf jw > nx Then
                ' the joined table keeps its place; its ON condition moves to WHERE
                Dim tblEnd = jw : d = 0
                While tblEnd < x.Count AndAlso Not (d = 0 AndAlso x(tblEnd).Is1("ON")) ' the ON of the join, not one inside a joined (subquery)
                    If x(tblEnd).Kind = TK.LP Then d += 1
                    If x(tblEnd).Kind = TK.RP Then d -= 1
                    tblEnd += 1
                End While
                Dim cEnd = tblEnd + 1 : d = 0
                While cEnd < x.Count
                    If x(cEnd).Kind = TK.LP Then d += 1
                    If x(cEnd).Kind = TK.RP Then d -= 1
                    If d = 0 AndAlso x(cEnd).Is1("WHERE", "JOIN", "INNER", "LEFT", "ORDER", "GROUP") Then Exit While
                    cEnd += 1
                End While
                onCond = x.GetRange(tblEnd + 1, cEnd - tblEnd - 1)
                x.RemoveRange(tblEnd, cEnd - tblEnd)
                x.RemoveRange(tStart, jw - tStart)
            Else
                ' only the target in FROM: drop FROM clause
                x.RemoveRange(f, tEnd - f + 1)
            End If
        Else
            Return
        End If
        If onCond IsNot Nothing Then
            Dim w = -1, dw = 0
            For q1 = 0 To x.Count - 1
                If x(q1).Kind = TK.LP Then dw += 1
                If x(q1).Kind = TK.RP Then dw -= 1
                If dw = 0 AndAlso x(q1).Is1("WHERE") Then w = q1 : Exit For
            Next
            If w >= 0 Then
                Dim rest = x.GetRange(w + 1, x.Count - w - 1)
                x.RemoveRange(w + 1, x.Count - w - 1)
                x.Add(New Tok(TK.LP, "(")) : x.AddRange(onCond) : x.Add(New Tok(TK.RP, ")")) : x.Add(New Tok(TK.Word, "AND"))
                x.Add(New Tok(TK.LP, "(")) : x.AddRange(rest) : x.Add(New Tok(TK.RP, ")"))
            Else
                x.Add(New Tok(TK.Word, "WHERE")) : x.AddRange(onCond)
            End If
        End If
        ' UPDATE T AS a
        Dim head As New List(Of Tok)(tableToks)
        If Not tableToks.Last().Text.Equals(target, StringComparison.OrdinalIgnoreCase) Then head.Add(New Tok(TK.Word, "AS")) : head.Add(New Tok(TK.Ident, target))
        x.RemoveRange(1, tk1) : x.InsertRange(1, head)
        SetNames(x)
    End Sub
    ''' <summary>SET a.col = / SET db.dbo.T.col = -> SET col = (SQLite names the column alone).</summary>
    Private Sub SetNames(x As List(Of Tok))
        Dim setI = x.FindIndex(Function(z) z.Is1("SET"))
        Dim q = setI + 1, d = 0
        While setI > 0 AndAlso q + 2 < x.Count AndAlso Not (d = 0 AndAlso x(q).Is1("FROM", "WHERE"))
            If x(q).Kind = TK.LP Then d += 1
            If x(q).Kind = TK.RP Then d -= 1
            While d = 0 AndAlso q + 1 < x.Count AndAlso (q = setI + 1 OrElse x(q - 1).Kind = TK.Comma) AndAlso x(q + 1).Kind = TK.Dot AndAlso x(q).IsName
                x.RemoveRange(q, 2)
            End While
            q += 1
        End While
    End Sub

    Private Sub Misc(x As List(Of Tok))
        For i = 0 To x.Count - 1
            ' INSERT t (...) without INTO ; DELETE t WHERE without FROM
            If i = 0 AndAlso x(0).Is1("INSERT") AndAlso x.Count > 1 AndAlso Not x(1).Is1("INTO") Then x.Insert(1, New Tok(TK.Word, "INTO"))
            If i = 0 AndAlso x(0).Is1("DELETE") AndAlso x.Count > 1 AndAlso Not x(1).Is1("FROM") Then x.Insert(1, New Tok(TK.Word, "FROM"))
            If x(i).Kind = TK.Op AndAlso x(i).Text = "!<" Then x(i) = New Tok(TK.Op, ">=")
            If x(i).Kind = TK.Op AndAlso x(i).Text = "!>" Then x(i) = New Tok(TK.Op, "<=")
            If x(i).Kind = TK.Var AndAlso x(i).Text.StartsWith("@") Then x(i) = New Tok(TK.Var, x(i).Text.ToLowerInvariant)
            ' f(...) = 19: SQL Server converts the function's text ('19') to the number; the CAST's numeric affinity makes SQLite do so
            If x(i).Kind = TK.Num AndAlso i >= 2 AndAlso x(i - 2).Kind = TK.RP AndAlso x(i - 1).Kind = TK.Op AndAlso {"=", "<>", "!=", "<", ">", "<=", ">="}.Contains(x(i - 1).Text) Then x(i) = New Tok(TK.Word, "CAST(" & x(i).Text & " AS NUMERIC)")
        Next
        ' (SELECT ...) UNION (SELECT ...): SQLite takes the operands of a set operation without parentheses
        For i = x.Count - 2 To 0 Step -1
            If x(i).Kind <> TK.LP OrElse Not x(i + 1).Is1("SELECT") Then Continue For
            Dim c = Close(x, i)
            If (i > 0 AndAlso x(i - 1).Is1("UNION", "ALL", "EXCEPT", "INTERSECT")) OrElse (c + 1 < x.Count AndAlso x(c + 1).Is1("UNION", "EXCEPT", "INTERSECT") AndAlso (i = 0 OrElse x(i - 1).Kind = TK.LP)) Then x.RemoveAt(c) : x.RemoveAt(i)
        Next
        ' DELETE FROM t FROM t JOIN ... : keep the first only
        If x.Count > 3 AndAlso x(0).Is1("DELETE") AndAlso x(1).Is1("FROM") Then
            Dim f2 = -1, d = 0
            For j = 3 To x.Count - 1
                If x(j).Kind = TK.LP Then d += 1
                If x(j).Kind = TK.RP Then d -= 1
                If d = 0 AndAlso x(j).Is1("FROM") Then f2 = j : Exit For
            Next
            If f2 > 0 Then
                Dim w = x.FindIndex(Function(z) z.Is1("WHERE"))
                Dim tail = If(w > f2, x.GetRange(w, x.Count - w), New List(Of Tok))
                Dim src = x.GetRange(f2 + 1, If(w > f2, w, x.Count) - f2 - 1)
                Dim target = x(2)
                x.RemoveRange(3, x.Count - 3)
                x.AddRange({New Tok(TK.Word, "WHERE"), New Tok(TK.Word, "rowid"), New Tok(TK.Word, "IN"), New Tok(TK.LP, "("), New Tok(TK.Word, "SELECT"), New Tok(TK.Ident, target.Text), New Tok(TK.Dot, "."), New Tok(TK.Word, "rowid"), New Tok(TK.Word, "FROM")})
                x.AddRange(src) : x.AddRange(tail) : x.Add(New Tok(TK.RP, ")"))
            End If
        End If
    End Sub
End Class

''' <summary>The T-SQL built-in functions, registered on each SQLite connection.</summary>
Public Module SqlFuncs
    Private Function N(a As Object) As Boolean
        Return a Is Nothing OrElse TypeOf a Is DBNull
    End Function
    Private Sub F(c As SqliteConnection, name As String, fn As Func(Of Object(), Object), Optional det As Boolean = True)
        c.CreateFunction(Of Object)(name, Function(a) If(fn(a), DBNull.Value), det)
    End Sub

    Public Function AddValues(a As Object, b As Object) As Object
        If N(a) OrElse N(b) Then Return Nothing
        Dim sa = TypeOf a Is String, sb = TypeOf b Is String
        If sa AndAlso sb Then Return CStr(a) & CStr(b)
        If sa OrElse sb Then
            Dim s = If(sa, CStr(a), CStr(b)), o = If(sa, b, a)
            Dim d As Double
            If Double.TryParse(s.Trim, NumberStyles.Float, Inv, d) Then
                If TypeOf o Is Long AndAlso Math.Floor(d) = d Then Return CLng(o) + CLng(d)
                Return ToDbl(o) + d
            End If
            Dim dt As DateTime
            If ParseDate(s, dt) Then Return DateText(dt.AddDays(ToDbl(o)))
            ' Text that is neither a number nor a date is concatenated with the number, so 'abc' +
            ' 1 gives 'abc1'; SQL Server tries to convert the text to the number's type and fails.
            Return ToStr(a) & ToStr(b)
        End If
        If TypeOf a Is Long AndAlso TypeOf b Is Long Then Return CLng(a) + CLng(b)
        If TypeOf a Is Byte() OrElse TypeOf b Is Byte() Then Return ToStr(a) & ToStr(b)
        Return ToDbl(a) + ToDbl(b)
    End Function

    ' Dates written as text by CONVERT to a char type: they stay text, not datetime, in a result's columns.
    Public ReadOnly CharDates As New System.Collections.Concurrent.ConcurrentDictionary(Of String, Boolean)

    Public Function ConvertTo(ty As String, v As Object, style As Object) As Object
        If N(v) Then Return Nothing
        Dim baseT = Regex.Match(ty, "^[a-z]+").Value
        Dim m = Regex.Match(ty, "\((\-?\d+|max)(?:,(\d+))?\)")
        Select Case baseT
            Case "varchar", "nvarchar", "char", "nchar", "text", "ntext"
                Dim s As String
                Dim dt As DateTime
                Dim st = If(N(style), -1, CInt(ToLong(style)))
                If st >= 0 AndAlso (TypeOf v Is String AndAlso ParseDate(CStr(v), dt)) Then
                    Select Case st
                        Case 1 : s = dt.ToString("MM/dd/yy", Inv)
                        Case 101 : s = dt.ToString("MM/dd/yyyy", Inv)
                        Case 3 : s = dt.ToString("dd/MM/yy", Inv)
                        Case 103 : s = dt.ToString("dd/MM/yyyy", Inv)
                        Case 4 : s = dt.ToString("dd.MM.yy", Inv)
                        Case 104 : s = dt.ToString("dd.MM.yyyy", Inv)
                        Case 5 : s = dt.ToString("dd-MM-yy", Inv)
                        Case 105 : s = dt.ToString("dd-MM-yyyy", Inv)
                        Case 6 : s = dt.ToString("dd MMM yy", Inv)
                        Case 106 : s = dt.ToString("dd MMM yyyy", Inv)
                        Case 111 : s = dt.ToString("yyyy/MM/dd", Inv)
                        Case 112 : s = dt.ToString("yyyyMMdd", Inv)
                        Case 120, 20 : s = dt.ToString("yyyy-MM-dd HH:mm:ss", Inv)
                        Case 121, 21 : s = dt.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
                        Case 108, 8 : s = dt.ToString("HH:mm:ss", Inv)
                        Case Else : s = dt.ToString("MMM d yyyy h:mmtt", Inv)
                    End Select
                    CharDates(s) = True
                Else
                    s = ToStr(v)
                End If
                ' char(n) and nchar(n) are cut to n but not padded, so CONVERT(char(5), 'ab')
                ' gives 'ab' here and 'ab   ' in SQL Server.
                If m.Success AndAlso m.Groups(1).Value <> "max" Then
                    Dim l = CInt(m.Groups(1).Value)
                    If l > 0 AndAlso s.Length > l Then s = s.Substring(0, l)
                ElseIf Not m.Success AndAlso s.Length > 30 AndAlso Not ty.Contains("text") Then
                    s = s.Substring(0, 30)
                End If
                Return s
            Case "int", "bigint", "smallint", "tinyint"
                ' The text 'true' and 'false' pass this check and become 1 and 0; SQL Server fails
                ' to convert them to int, though it accepts them for bit.
                If TypeOf v Is String AndAlso Not Regex.IsMatch(CStr(v).Trim, "^[-+]?\d+(\.0*)?$") AndAlso Not CStr(v).Trim.ToLower.Equals("true") AndAlso Not CStr(v).Trim.ToLower.Equals("false") Then
                    Throw New SqliteException("Conversion failed when converting the varchar value '" & CStr(v) & "' to data type int.", 1)
                End If
                Return ToLong(v)
            Case "bit"
                Return If(ToBool(v), 1L, 0L)
            Case "decimal", "numeric", "money", "smallmoney"
                Dim sc = If(m.Success AndAlso m.Groups(2).Success, CInt(m.Groups(2).Value), If(baseT.Contains("money"), 4, 0))
                ' The rounded decimal comes back as a Double, so digits past about fifteen
                ' significant ones are lost; SQL Server keeps an exact decimal of the given scale.
                Return CDbl(Math.Round(ToDec(v), sc, MidpointRounding.AwayFromZero))
            Case "float", "real"
                Return ToDbl(v)
            Case "date", "datetime", "smalldatetime", "datetime2"
                Dim dt As DateTime
                Dim st = If(N(style), -1, CInt(ToLong(style)))
                If TypeOf v Is String AndAlso st >= 0 AndAlso st <> 120 AndAlso st <> 121 AndAlso st <> 20 AndAlso st <> 111 Then
                    Dim fmts As String()
                    Select Case st Mod 100
                        Case 3 : fmts = {"dd/MM/yy", "d/M/yy", "dd/MM/yyyy", "d/M/yyyy"}
                        Case 5 : fmts = {"dd-MM-yy", "d-M-yy", "dd-MM-yyyy", "d-M-yyyy"}
                        Case 4 : fmts = {"dd.MM.yy", "dd.MM.yyyy"}
                        Case 1 : fmts = {"MM/dd/yy", "M/d/yy", "MM/dd/yyyy", "M/d/yyyy"}
                        Case 6 : fmts = {"dd MMM yy", "dd MMM yyyy"}
                        Case 12 : fmts = {"yyyyMMdd"}
                        Case Else : fmts = {"dd/MM/yyyy"}
                    End Select
                    If st = 103 OrElse st = 105 OrElse st = 104 OrElse st = 101 OrElse st = 106 Then fmts = fmts.Reverse().ToArray()
                    Dim part = CStr(v).Trim.Split(" "c)(0)
                    If st Mod 100 = 6 Then part = CStr(v).Trim
                    If Not DateTime.TryParseExact(part, fmts, Inv, DateTimeStyles.None, dt) Then
                        Throw New SqliteException("Conversion failed when converting date and/or time from character string.", 1)
                    End If
                ElseIf Not TryDate(v, dt) Then
                    Throw New SqliteException("Conversion failed when converting date and/or time from character string.", 1)
                End If
                If baseT = "date" Then dt = dt.Date
                If baseT = "smalldatetime" Then dt = New DateTime(dt.Year, dt.Month, dt.Day, dt.Hour, dt.Minute, 0)
                Return DateText(dt)
            Case "uniqueidentifier"
                ' Any text passes through unchanged here; SQL Server fails on a string that is not
                ' a valid GUID.
                Return ToStr(v)
            Case "varbinary", "binary", "image"
                Return If(TypeOf v Is Byte(), v, Encoding.UTF8.GetBytes(ToStr(v)))
        End Select
        Return v
    End Function

    Private Function DatePartOf(part As String, d As DateTime) As Long
        Select Case part
            Case "year", "yy", "yyyy" : Return d.Year
            Case "quarter", "qq", "q" : Return (d.Month - 1) \ 3 + 1
            Case "month", "mm", "m" : Return d.Month
            Case "dayofyear", "dy", "y" : Return d.DayOfYear
            Case "day", "dd", "d" : Return d.Day
            Case "week", "wk", "ww" : Return CultureInfo.InvariantCulture.Calendar.GetWeekOfYear(d, CalendarWeekRule.FirstDay, DayOfWeek.Sunday)
            Case "weekday", "dw", "w" : Return CInt(d.DayOfWeek) + 1
            Case "hour", "hh" : Return d.Hour
            Case "minute", "mi", "n" : Return d.Minute
            Case "second", "ss", "s" : Return d.Second
            ' Any part not listed, including microsecond, gives the millisecond here; SQL Server
            ' rejects an unknown part name and gives true microsecond and nanosecond values.
            Case Else : Return d.Millisecond
        End Select
    End Function

    Public Function Format(v As Object, fmt As String) As String
        Dim dt As DateTime
        If TypeOf v Is String AndAlso TryDate(v, dt) Then Return dt.ToString(fmt, CultureInfo.GetCultureInfo("en-US"))
        If IsNum(v) OrElse TypeOf v Is String Then
            Dim d = ToDec(v)
            If fmt.StartsWith("N", StringComparison.OrdinalIgnoreCase) OrElse fmt.StartsWith("C", StringComparison.OrdinalIgnoreCase) Then
                Return d.ToString(fmt, CultureInfo.GetCultureInfo("en-US"))
            End If
            Return d.ToString(fmt, CultureInfo.GetCultureInfo("en-US"))
        End If
        Return ToStr(v)
    End Function

    Public Sub Register(c As SqliteConnection, s As Session)
        c.CreateCollation("CI", AddressOf CompareCI)
        F(c, "t_add", Function(a) AddValues(a(0), a(1)))
        F(c, "getdate", Function(a) DateText(DateTime.Now), False)
        F(c, "newid", Function(a) Guid.NewGuid().ToString.ToUpper, False)
        F(c, "t_nextts", Function(a) Threading.Interlocked.Increment(Server.Timestamp), False)
        F(c, "t_len", Function(a) If(N(a(0)), Nothing, CObj(CLng(ToStr(a(0)).TrimEnd(" "c).Length))))
        F(c, "t_substring", Function(a)
                                If N(a(0)) Then Return Nothing
                                Dim st = ToStr(a(0)), p = CInt(ToLong(a(1))), l = CInt(ToLong(a(2)))
                                ' A negative length gives an empty string here, and LEFT and RIGHT
                                ' below clamp a negative length to 0 in the same way; SQL Server
                                ' raises an invalid length error for all three.
                                Dim b0 = Math.Max(1, p), e0 = Math.Min(st.Length + 1, p + l)
                                Return If(e0 <= b0, "", st.Substring(b0 - 1, e0 - b0))
                            End Function)
        F(c, "t_left", Function(a) If(N(a(0)), Nothing, CObj(ToStr(a(0)).Substring(0, Math.Max(0, Math.Min(ToStr(a(0)).Length, CInt(ToLong(a(1)))))))))
        F(c, "t_right", Function(a)
                            If N(a(0)) Then Return Nothing
                            Dim st = ToStr(a(0)), l = Math.Max(0, Math.Min(st.Length, CInt(ToLong(a(1)))))
                            Return st.Substring(st.Length - l)
                        End Function)
        F(c, "t_convert", Function(a) ConvertTo(CStr(a(0)), a(1), If(a.Length > 2, a(2), Nothing)))
        ' A third FORMAT argument naming a culture is ignored, so every result uses en-US; SQL
        ' Server formats for the given culture.
        F(c, "t_format", Function(a) If(N(a(0)), Nothing, Format(a(0), ToStr(a(1)))))
        F(c, "t_str", Function(a)
                          If N(a(0)) Then Return Nothing
                          Dim l = If(a.Length > 1, CInt(ToLong(a(1))), 10), dcm = If(a.Length > 2, CInt(ToLong(a(2))), 0)
                          Dim st = Math.Round(ToDec(a(0)), dcm, MidpointRounding.AwayFromZero).ToString("F" & dcm, Inv)
                          Return If(st.Length > l, New String("*"c, l), st.PadLeft(l))
                      End Function)
        F(c, "t_round", Function(a)
                            If N(a(0)) Then Return Nothing
                            Dim dcm = If(a.Length > 1, CInt(ToLong(a(1))), 0)
                            Dim v = ToDec(a(0))
                            Dim r As Decimal
                            If a.Length > 2 AndAlso Not N(a(2)) AndAlso ToLong(a(2)) <> 0 Then
                                Dim f1 = CDec(Math.Pow(10, dcm)) : r = Math.Truncate(v * f1) / f1
                            ElseIf dcm >= 0 Then
                                r = Math.Round(v, dcm, MidpointRounding.AwayFromZero)
                            Else
                                Dim f1 = CDec(Math.Pow(10, -dcm)) : r = Math.Round(v / f1, MidpointRounding.AwayFromZero) * f1
                            End If
                            Return If(TypeOf a(0) Is Long, CObj(CLng(r)), CObj(CDbl(r)))
                        End Function)
        F(c, "t_charindex", Function(a)
                                If N(a(0)) OrElse N(a(1)) Then Return Nothing
                                Dim st = If(a.Length > 2, Math.Max(0, CInt(ToLong(a(2))) - 1), 0)
                                Dim hay = ToStr(a(1))
                                If st > hay.Length Then Return 0L
                                Return CLng(hay.IndexOf(ToStr(a(0)), st, StringComparison.OrdinalIgnoreCase) + 1)
                            End Function)
        F(c, "t_ceiling", Function(a) If(N(a(0)), Nothing, CObj(Math.Ceiling(ToDbl(a(0))))))
        F(c, "t_floor", Function(a) If(N(a(0)), Nothing, CObj(Math.Floor(ToDbl(a(0))))))
        F(c, "t_square", Function(a) If(N(a(0)), Nothing, CObj(ToDbl(a(0)) * ToDbl(a(0)))))
        F(c, "t_power", Function(a) If(N(a(0)), Nothing, CObj(Math.Pow(ToDbl(a(0)), ToDbl(a(1))))))
        ' SPACE with a negative count throws from the String constructor here; SQL Server gives
        ' NULL.
        F(c, "t_space", Function(a) If(N(a(0)), Nothing, New String(" "c, CInt(ToLong(a(0))))))
        F(c, "t_reverse", Function(a) If(N(a(0)), Nothing, New String(ToStr(a(0)).Reverse().ToArray())))
        F(c, "t_quotename", Function(a) If(N(a(0)), Nothing, "[" & ToStr(a(0)).Replace("]", "]]") & "]"))
        ' REPLICATE with a negative count gives an empty string here; SQL Server gives NULL.
        F(c, "t_replicate", Function(a) If(N(a(0)), Nothing, String.Concat(Enumerable.Repeat(ToStr(a(0)), Math.Max(0, CInt(ToLong(a(1))))))))
        F(c, "t_stuff", Function(a)
                            If N(a(0)) Then Return Nothing
                            Dim st = ToStr(a(0)), p = CInt(ToLong(a(1))), l = CInt(ToLong(a(2)))
                            ' A start one past the end is accepted and appends there, so
                            ' STUFF('abc', 4, 0, 'x') gives 'abcx'; SQL Server gives NULL when
                            ' start is larger than the string's length.
                            If p < 1 OrElse p > st.Length + 1 Then Return Nothing
                            Return st.Substring(0, p - 1) & If(N(a(3)), "", ToStr(a(3))) & st.Substring(Math.Min(st.Length, p - 1 + l))
                        End Function)
        F(c, "t_patindex", Function(a)
                               If N(a(0)) OrElse N(a(1)) Then Return Nothing
                               Dim p = "^" & Regex.Escape(ToStr(a(0))).Replace("%", ".*").Replace("_", ".")
                               ' The leading ^ is trimmed off again and nothing anchors the end,
                               ' so the pattern matches anywhere. PATINDEX('ab%', 'xab') gives 2
                               ' here, while SQL Server matches the pattern against the whole
                               ' string and gives 0.
                               Dim mm = Regex.Match(ToStr(a(1)), p.TrimEnd("*"c).TrimEnd("."c).TrimStart("^"c).Replace("\[", "[").Replace("\]", "]"), RegexOptions.IgnoreCase)
                               Return CLng(If(mm.Success, mm.Index + 1, 0))
                           End Function)
        ' Only text that Double.TryParse reads counts as numeric here; SQL Server's ISNUMERIC also
        ' gives 1 for currency text such as '$' or '$12'.
        F(c, "t_isnumeric", Function(a)
                                Dim d As Double
                                Return If(Not N(a(0)) AndAlso (IsNum(a(0)) OrElse Double.TryParse(ToStr(a(0)), NumberStyles.Float, Inv, d)), 1L, 0L)
                            End Function)
        For Each p In {"year", "month", "day"}
            Dim part = p
            F(c, "t_" & p, Function(a)
                               Dim dt As DateTime
                               If N(a(0)) OrElse Not TryDate(a(0), dt) Then Return Nothing
                               Return DatePartOf(part, dt)
                           End Function)
        Next
        F(c, "t_datepart", Function(a)
                               Dim dt As DateTime
                               If N(a(1)) OrElse Not TryDate(a(1), dt) Then Return Nothing
                               Return DatePartOf(ToStr(a(0)), dt)
                           End Function)
        F(c, "t_datename", Function(a)
                               Dim dt As DateTime
                               If N(a(1)) OrElse Not TryDate(a(1), dt) Then Return Nothing
                               Dim p = ToStr(a(0))
                               If p = "month" OrElse p = "mm" OrElse p = "m" Then Return dt.ToString("MMMM", Inv)
                               If p = "weekday" OrElse p = "dw" Then Return dt.DayOfWeek.ToString
                               Return DatePartOf(p, dt).ToString
                           End Function)
        F(c, "t_dateadd", Function(a)
                              Dim dt As DateTime
                              If N(a(2)) OrElse N(a(1)) OrElse Not TryDate(a(2), dt) Then Return Nothing
                              Dim nn = ToDbl(a(1))
                              Select Case ToStr(a(0))
                                  ' The whole-unit parts go through CInt, which rounds half to
                                  ' even (1.7 and 2.5 both become 2). Hour, minute, second and
                                  ' millisecond keep the fraction. SQL Server truncates a
                                  ' fractional number first, so 1.7 adds 1.
                                  Case "year", "yy", "yyyy" : dt = dt.AddYears(CInt(nn))
                                  Case "quarter", "qq", "q" : dt = dt.AddMonths(CInt(nn) * 3)
                                  Case "month", "mm", "m" : dt = dt.AddMonths(CInt(nn))
                                  Case "week", "wk", "ww" : dt = dt.AddDays(7 * CInt(nn))
                                  Case "hour", "hh" : dt = dt.AddHours(nn)
                                  Case "minute", "mi", "n" : dt = dt.AddMinutes(nn)
                                  Case "second", "ss", "s" : dt = dt.AddSeconds(nn)
                                  Case "millisecond", "ms" : dt = dt.AddMilliseconds(nn)
                                  Case Else : dt = dt.AddDays(CInt(nn))
                              End Select
                              Return DateText(dt)
                          End Function)
        F(c, "t_datediff", Function(a)
                               Dim d1, d2 As DateTime
                               If N(a(1)) OrElse N(a(2)) OrElse Not TryDate(a(1), d1) OrElse Not TryDate(a(2), d2) Then Return Nothing
                               Select Case ToStr(a(0))
                                   Case "year", "yy", "yyyy" : Return CLng(d2.Year - d1.Year)
                                   Case "quarter", "qq", "q" : Return CLng((d2.Year - d1.Year) * 4 + ((d2.Month - 1) \ 3 - (d1.Month - 1) \ 3))
                                   Case "month", "mm", "m" : Return CLng((d2.Year - d1.Year) * 12 + d2.Month - d1.Month)
                                   Case "week", "wk", "ww" : Return CLng(Math.Floor((d2.Date.AddDays(-CInt(d2.DayOfWeek)) - d1.Date.AddDays(-CInt(d1.DayOfWeek))).TotalDays / 7))
                                   Case "hour", "hh" : Return CLng(Math.Floor((New DateTime(d2.Year, d2.Month, d2.Day, d2.Hour, 0, 0) - New DateTime(d1.Year, d1.Month, d1.Day, d1.Hour, 0, 0)).TotalHours))
                                   ' Minutes and seconds count whole elapsed units, so 10:00:59 to
                                   ' 10:01:00 gives 0 minutes; SQL Server counts boundaries
                                   ' crossed and gives 1. Millisecond and any part not listed fall
                                   ' to the day count here.
                                   Case "minute", "mi", "n" : Return CLng(Math.Floor((d2 - d1).TotalMinutes))
                                   Case "second", "ss", "s" : Return CLng(Math.Floor((d2 - d1).TotalSeconds))
                                   Case Else : Return CLng((d2.Date - d1.Date).TotalDays)
                               End Select
                           End Function)
        F(c, "t_readfile", Function(a)
                               Dim p = Server.MapPath(ToStr(a(0)))
                               If Not IO.File.Exists(p) Then Throw New SqliteException("Cannot bulk load. The file """ & p & """ does not exist or you don't have file access rights.", 1)
                               Return IO.File.ReadAllBytes(p)
                           End Function, False)
        F(c, "t_eomonth", Function(a)
                              Dim dt As DateTime
                              If N(a(0)) OrElse Not TryDate(a(0), dt) Then Return Nothing
                              ' A second EOMONTH argument, the months to add, is ignored here; SQL
                              ' Server moves that many months before taking the month's last day.
                              Return DateText(New DateTime(dt.Year, dt.Month, 1).AddMonths(1).AddDays(-1))
                          End Function)
        ' session-bound functions
        F(c, "t_identity", Function(a) s.LastIdentity, False)
        F(c, "t_rowcount", Function(a) s.RowCount, False)
        ' @@TRANCOUNT is only ever 0 or 1 here; SQL Server counts each nested BEGIN TRANSACTION,
        ' so two nested ones give 2.
        F(c, "t_trancount", Function(a) If(s.InTran, 1L, 0L), False)
        F(c, "t_spid", Function(a) CLng(s.Spid), False)
        F(c, "t_error_number", Function(a) CLng(s.ErrorNumber), False)
        F(c, "t_error_message", Function(a) s.ErrorMessage, False)
        ' ERROR_LINE, ERROR_SEVERITY and ERROR_STATE map to this and give 0 even outside a CATCH
        ' block, and ERROR_PROCEDURE always gives NULL. SQL Server gives NULL for all four outside
        ' CATCH and the real values inside it.
        F(c, "t_zero", Function(a) 0L)
        F(c, "t_null", Function(a) Nothing)
        F(c, "t_suser", Function(a) s.User, False)
        F(c, "t_host", Function(a) Environment.MachineName)
        F(c, "t_db_name", Function(a) If(a.Length = 0 OrElse N(a(0)), s.Database, Server.DbName(CInt(ToLong(a(0))))), False)
        F(c, "t_db_id", Function(a) If(a.Length = 0 OrElse N(a(0)), CObj(Server.DbId(s.Database)), CObj(Server.DbId(ToStr(a(0))))), False)
        F(c, "t_object_id", Function(a) If(N(a(0)), Nothing, s.ObjectId(ToStr(a(0)), If(a.Length > 1 AndAlso Not N(a(1)), ToStr(a(1)), Nothing))), False)
        F(c, "t_object_name", Function(a) If(N(a(0)), Nothing, s.ObjectName(CInt(ToLong(a(0))))), False)
        F(c, "t_object_definition", Function(a) If(N(a(0)), Nothing, s.ObjectDefinition(CInt(ToLong(a(0))), If(a.Length > 1 AndAlso Not N(a(1)), CInt(ToLong(a(1))), 0))), False)
        ' OBJECTPROPERTY always gives 0 and ignores both arguments, so tests such as IsUserTable
        ' are always false; SQL Server gives the property's value, or NULL for an unknown object
        ' or property.
        F(c, "t_objprop", Function(a) 0L)
        F(c, "t_type_name", Function(a) If(N(a(0)), Nothing, Catalog.TypeName(CInt(ToLong(a(0))))))
        ' SCHEMA_NAME and OBJECT_SCHEMA_NAME always give dbo, whatever argument they get; SQL
        ' Server looks the id up and gives NULL for an id that does not exist.
        F(c, "t_schema_name", Function(a) "dbo")
        F(c, "t_col_name", Function(a) If(N(a(0)), Nothing, s.ColName(CInt(ToLong(a(0))), CInt(ToLong(a(1))))), False)
        F(c, "t_file_name", Function(a) If(N(a(0)), Nothing, s.Database & If(ToLong(a(0)) = 1, "_dat", "_log")), False)
        F(c, "t_identityproperty", Function(a) If(N(a(0)) OrElse N(a(1)), Nothing, s.IdentityProperty(CInt(ToLong(a(0))), ToStr(a(1)))), False)
        F(c, "t_col_length", Function(a) If(N(a(0)) OrElse N(a(1)), Nothing, s.ColLength(ToStr(a(0)), ToStr(a(1)))), False)
        F(c, "t_ident_current", Function(a) If(N(a(0)), Nothing, s.IdentCurrent(ToStr(a(0)))), False)
        F(c, "t_dbprop", Function(a) If(N(a(0)), Nothing, Server.DbProperty(ToStr(a(0)), ToStr(a(1)))), False)
        F(c, "t_serverproperty", Function(a)
                                     Select Case ToStr(a(0)).ToLower
                                         Case "productversion" : Return "11.0.2100.60"
                                         Case "edition" : Return "Express Edition (64-bit)"
                                         Case "servername", "machinename" : Return "SQLSTANDIN"
                                         Case "collation" : Return "SQL_Latin1_General_CP1_CI_AS"
                                         Case Else : Return Nothing
                                     End Select
                                 End Function)
        RegisterUserFunctions(c, s, "main")
    End Sub

    ''' <summary>The scalar functions stored in a database's catalog (needed also to read computed columns that call them).</summary>
    Public Sub RegisterUserFunctions(c As SqliteConnection, s As Session, schema As String)
        Dim names As List(Of Object())
        Try
            names = Server.Query(c, "SELECT name FROM """ & schema & """.__objects WHERE type='FN'")
        Catch
            Return
        End Try
        For Each r In names
            Dim nm = CStr(r(0))
            F(c, nm, Function(a) s.CallFunction(schema, nm, a), True)
        Next
    End Sub
End Module
