' Copies SQL Server schema objects from a source database (db) into a target database (db2):
' tables, columns, default, primary and foreign key constraints, views and stored procedures. Each
' bulk method in Creates lists the objects to handle, gets a T-SQL script for each one from
' Scripts or Definitions, runs it against db2 through DDL.Run, and writes one ActionReport line
' per object. Errors are caught per object, so one failed statement does not stop the loop, and a
' failed object's script is attached to its report line. An optional ProgressEventArgs gets a
' message and a step before each statement runs. Most methods return a flag that reflects the last
' object handled, while MissingStoredProcedures combines the results of every attempt.
Namespace HisabSys.DataMaster
Partial Public NotInheritable Class oSQL

    Partial Public NotInheritable Class DDL
        Partial Public NotInheritable Class MetaData

            Partial Public NotInheritable Class Creates
                ''' <summary>
                ''' ColumnsAlter's caller.
                ''' Alter all tables.
                ''' </summary>
                ''' <param name="db"></param>
                ''' <param name="db2"></param>
                ''' <param name="n"></param>
                ''' <param name="e"></param>
                ''' <returns></returns>
                ''' <remarks></remarks>
                <STAThread()> _
                Public Shared Function ColumnsAlterAll(ByVal db As String, ByVal db2 As String, Optional ByVal n As Integer = 0, Optional ByVal e As ProgressEventArgs = Nothing) As Boolean
                    ' Reset to False before each table's attempt and set True once
                    ' ColumnsAlterOneByOne returns, so it tracks one table at a time rather than
                    ' accumulating.
                    Dim flag As Boolean = False
                    Dim tblNmS As String = ""
                    ' Type code "U" is the SQL Server user-table type, so every user table in the
                    ' source database db is visited, whether or not it exists in db2.
                    Dim tbls As BindingSource = GetAsBs.ObjectList(db, "U")
                    ' The header is replaced with a per-table title inside the loop, so this
                    ' general title applies only until the first table that has changes.
                    DDL.MetaData.ActionReport.Header = "Alter columns of Table(s)"
                    Dim ScriptAll As String = ("")
                    Dim ScriptPerTable As String = ("")
                    ' Tables are handled in the order the BindingSource returns them; each row
                    ' supplies the table name in its "name" column.
                    For Each tbl As DataRowView In tbls
                        tblNmS = tbl("name").ToString
                        ' The generated text is used here only to decide whether the table has
                        ' column differences. The changes are applied by ColumnsAlterOneByOne,
                        ' which rebuilds and runs its own statements column by column.
                        ScriptPerTable = (Scripts.ColumnsAlter(tblNmS, db, db2, n))
                        If Not String.IsNullOrEmpty(ScriptPerTable) Then
                            ScriptAll += IIf(String.IsNullOrEmpty(ScriptPerTable), "", vbNewLine & vbNewLine) + ScriptPerTable

                            ' Setting the header before the call groups the per-column report
                            ' lines written by ColumnsAlterOneByOne under this table's name.
                            DDL.MetaData.ActionReport.Header = ("Table : " & tblNmS)
                            flag = False
                            Try
                                ' Progress is optional; when no ProgressEventArgs is passed, the
                                ' work is the same and only the status updates are skipped.
                                If e IsNot Nothing Then
                                    e.Message = ("Altering... " + tblNmS + " (" + db2 + ")")
                                    e.PerformStep()
                                End If

                                ' Any exception that escapes this call is swallowed by the Catch
                                ' below, so a failure on one table does not stop the remaining
                                ' tables from being altered.
                                ColumnsAlterOneByOne(tblNmS, db, db2, n)
                                flag = True
                            Catch ex As Exception
                            End Try
                        End If
                    Next

                    flag = True
                    ' The argument-less Line() is written once after the loop, as most bulk
                    ' methods in this class do after their per-object lines.
                    DDL.MetaData.ActionReport.Line()

                    Return flag
                End Function

                ''' <summary>
                ''' Alter column (if possible) instead of dropping and recreating table.
                ''' </summary>
                ''' <param name="tblNm"></param>
                ''' <param name="db"></param>
                ''' <param name="db2"></param>
                ''' <param name="n"></param>
                ''' <remarks></remarks>
                Public Shared Sub ColumnsAlterOneByOne(ByVal tblNm As String, ByVal db As String, ByVal db2 As String, Optional ByVal n As Integer = 0)
                    ' Holds every statement for one matched column, joined with vbCrLf, so they
                    ' run together as a single DDL.Run batch with a single report line. It is
                    ' cleared for each matched column.
                    Dim CmdPer As String = ""

                    Dim TableName As String = tblNm
                    ' An empty table name makes the method return without touching either database
                    ' or writing any report line.
                    If Not String.IsNullOrEmpty(TableName) Then
                        ' Both databases must exist. Otherwise nothing is done and nothing is
                        ' reported, so the caller cannot tell a skipped table from one with no
                        ' differences.
                        If IsDatabaseExist5(db) AndAlso IsDatabaseExist5(db2) Then
                            Dim ConstringDB As String = ConnStringOfAnyBusiness(db)
                            Dim ConstringDB2 As String = ConnStringOfAnyBusiness(db2)

                            Dim Script As String = ""

                            ' Only tables present in both databases are compared; a table missing
                            ' from db2 is left to MissingTables to create.
                            If IsTableExist5(TableName, ConstringDB) AndAlso IsTableExist5(TableName, ConstringDB2) Then
                                Dim bsDB1Column As New BindingSource, bsDB2Column As New BindingSource

                                ' Each structure row is read below for name, dj_type (the full
                                ' column definition), is_nullable, is_computed and DF (the default
                                ' constraint text); the lowercase "df" lookup on the target rows
                                ' resolves to the same column because DataRowView column names are
                                ' matched case-insensitively.
                                bsDB1Column.DataSource = GetAsBs.TableStructureList(TableName, db, True)
                                bsDB2Column.DataSource = GetAsBs.TableStructureList(TableName, db2, True)

                                ' Iterate through existing columns to match against template.
                                Dim sql As String
                                ' Only source columns drive the loop, so columns that exist only
                                ' in db2 are never dropped or reported.
                                For Each dr As DataRowView In bsDB1Column
                                    sql = ""
                                    ' Define the ALTER statement. Initialized within loop.
                                    sql = ("ALTER TABLE [dbo].[" + TableName + "] ")

                                    ' FIND A COLUMN
                                    Dim rowIndex As Integer = bsDB2Column.Find("name", dr("name").ToString)
                                    ' compare the column DEFINITION. IF different, ALTER.
                                    If rowIndex > -1 Then
                                        ' A column found in db2 starts the comparison with an
                                        ' empty batch, so no statements from a previous column
                                        ' leak into this one.
                                        CmdPer = ""

                                        Dim nm As String = dr("name").ToString
                                        Dim dj_type1 As String = ""
                                        dj_type1 = dr("dj_type").ToString

                                        Dim dj_type As String = ""
                                        ' BindingSource.Find returned the list position of the
                                        ' target column with the same name, and that position
                                        ' indexes straight into the target list here.
                                        dj_type = bsDB2Column(rowIndex).Item("dj_type").ToString


                                        ' Definition check.
                                        Dim Nullable As Boolean = dr("is_nullable")
                                        ' Both flags are read before any definition is compared,
                                        ' because a nullability difference can cancel all changes
                                        ' to this column.
                                        Dim NullableTarget As Boolean = bsDB2Column(rowIndex).Item("is_nullable")
                                        ' The column is skipped only when nullability differs and
                                        ' the source column is NOT NULL. Example: source
                                        ' is_nullable False and target True gives (False = True) =
                                        ' False, and Nullable = False, so the skip branch runs.
                                        ' Source True and target False does not match, so relaxing
                                        ' a target column to NULL is still applied. A skipped
                                        ' column gets neither its type nor its default changed,
                                        ' and the report shows both definitions as the reason.
                                        If ((Nullable = NullableTarget) = False) And (Nullable = False) Then
                                            DDL.MetaData.ActionReport.Line(nm, "Skip action", False, ("Reason: " & vbCrLf & dj_type1 & vbCrLf & "To" & vbCrLf & dj_type))
                                        Else
                                            ' dj_type holds the whole column definition, so any
                                            ' textual difference between the two, not only a type
                                            ' change, causes an alteration.
                                            If (dj_type1 <> dj_type) Then
                                                ' Columns alteration.
                                                Dim IsComputed As Boolean = dr("is_computed")
                                                ' SQL Server cannot change a computed column with
                                                ' ALTER COLUMN, so it is dropped and added again
                                                ' from the source definition. The DROP must come
                                                ' first in the batch, or the ADD would fail on the
                                                ' duplicate name.
                                                If IsComputed Then
                                                    ' Each appended statement repeats the "ALTER TABLE
                                                    ' [dbo].[Table] " prefix held in sql. Example for
                                                    ' table Item and column Total: "ALTER TABLE
                                                    ' [dbo].[Item] DROP COLUMN Total" followed by "ALTER
                                                    ' TABLE [dbo].[Item] ADD " plus the source
                                                    ' definition.
                                                    CmdPer += IIf((CmdPer.Length > 0), vbCrLf, "") + sql + "DROP COLUMN " + nm
                                                    CmdPer += IIf((CmdPer.Length > 0), vbCrLf, "") + sql + "ADD " + dj_type1
                                                Else
                                                    ' dj_type1 is used as the whole ALTER COLUMN clause,
                                                    ' so it must begin with the column name followed by
                                                    ' its type and nullability.
                                                    CmdPer += IIf((CmdPer.Length > 0), vbCrLf, "") + sql + "ALTER COLUMN " + dj_type1
                                                End If
                                            End If

                                            'Default constraint.
                                            Dim DF_TxT As String = ""
                                            Dim DFTarget_TxT As String = ""

                                            ' Defaults are compared as the full constraint text
                                            ' from each side, so two defaults with the same value
                                            ' but different constraint names still count as
                                            ' different.
                                            DF_TxT = dr("DF").ToString
                                            DFTarget_TxT = bsDB2Column(rowIndex).item("df").ToString
                                            ' A default is added only when the two texts differ
                                            ' and the source has one. When the source column has
                                            ' no default and the target does, the target's default
                                            ' is kept. Example: source "DEFAULT ((0))" text and
                                            ' target "" gives an ADD only; target "DEFAULT ((1))"
                                            ' text adds a DROP CONSTRAINT first.
                                            If (DF_TxT = DFTarget_TxT) = False And String.IsNullOrEmpty(DF_TxT) = False Then
                                                ' Only one default is allowed per column, so the target's default is dropped first.
                                                If String.IsNullOrEmpty(DFTarget_TxT) = False Then
                                                    ' The target constraint's real name is looked up in
                                                    ' db2 by table and column, because it can differ
                                                    ' from the source name. If no name is found, no DROP
                                                    ' is added and the following ADD runs against
                                                    ' whatever default is still there.
                                                    Dim DFTarget_Nm As String = Definitions.DFGetName(TableName, nm, db2)
                                                    If Not IsEmpty(DFTarget_Nm) Then
                                                        ' This DROP goes into the same batch before the ADD,
                                                        ' so the column never has two defaults at once.
                                                        CmdPer += IIf((CmdPer.Length > 0), vbCrLf, "") + sql + "DROP CONSTRAINT [" + DFTarget_Nm + "]"
                                                    End If
                                                End If
                                                ' Default value constraint.
                                                CmdPer += IIf((CmdPer.Length > 0), vbCrLf, "") + sql + "ADD " + DF_TxT + " FOR [" + nm + "] "
                                            End If

                                            ' The type change and the default change for one
                                            ' column run as one batch. If any statement fails, the
                                            ' whole column is reported as failed and the full
                                            ' CmdPer text is attached.
                                            If Not String.IsNullOrEmpty(CmdPer) Then
                                                Dim flag3 As Boolean = False
                                                Try
                                                    ' A fresh connection string for db2 is built for
                                                    ' each run; all changes go to the target database
                                                    ' only.
                                                    DDL.Run(CmdPer, ConnStringOfAnyBusiness(db2), NONQUERY_FAIL)
                                                    flag3 = True
                                                Catch exception As Exception
                                                End Try
                                                ' The batch text is attached to the report only on
                                                ' failure, giving the maintainer the exact SQL to
                                                ' rerun by hand.
                                                DDL.MetaData.ActionReport.Line(nm, "Altering", flag3, IIf((Not flag3), CmdPer, ""))
                                            End If
                                        End If

                                    Else
                                        ' ADD COLUMN
                                        CmdPer = ""
                                        ' A source column absent from db2 is built in Script
                                        ' rather than CmdPer, and is cleared here so that only
                                        ' this column's ADD is run.
                                        Script = ""
                                        Dim nm As String = dr("name").ToString
                                        Dim dj_type1 As String = ""
                                        dj_type1 = dr("dj_type").ToString
                                        ' Example for a new column Qty in table Item: "ALTER TABLE
                                        ' [dbo].[Item] ADD " followed by the column's source
                                        ' definition.
                                        Script += IIf((Script.Length > 0), vbCrLf, "") + sql + "ADD " + dj_type1

                                        Dim DF_TxT As String = ""
                                        DF_TxT = dr("DF").ToString
                                        ' The source default text is appended to the same ADD
                                        ' statement after a space, so the new column gets its
                                        ' default when it is created rather than through a later
                                        ' ALTER.
                                        If String.IsNullOrEmpty(DF_TxT) = False Then
                                            Script += " " + DF_TxT
                                        End If
                                        ' Each added column runs in its own DDL.Run, so one
                                        ' failing ADD does not block the other new columns.
                                        If Not String.IsNullOrEmpty(Script) Then
                                            Dim flag2 As Boolean = False
                                            Try
                                                DDL.Run(Script, ConnStringOfAnyBusiness(db2), NONQUERY_FAIL)
                                                flag2 = True
                                            Catch exception As Exception
                                            End Try
                                            ' Added columns are reported under the "Adding"
                                            ' action, which keeps them apart from the "Altering"
                                            ' lines for existing columns.
                                            DDL.MetaData.ActionReport.Line(nm, "Adding", flag2, IIf((Not flag2), Script, ""))
                                        End If
                                    End If
                                Next

                            End If

                        End If
                    End If

                End Sub

                ''' <summary>
                ''' Alter the columns of a table.
                ''' </summary>
                ''' <param name="tblNm"></param>
                ''' <param name="db"></param>
                ''' <param name="db2"></param>
                ''' <param name="n"></param>
                ''' <remarks></remarks>
                Public Shared Sub ColumnsAlter(ByVal tblNm As String, ByVal db As String, ByVal db2 As String, Optional ByVal n As Integer = 0)
                    ' Initialization.
                    Dim CmdTotal As String = ""

                    ' Unlike ColumnsAlterOneByOne, the whole table's script from
                    ' Scripts.ColumnsAlter runs as one batch with no Try. Any error reaches the
                    ' caller, and no report line is written.
                    CmdTotal = Scripts.ColumnsAlter(tblNm, db, db2, n)

                    ' Run script if not empty.
                    If ModuleSystem.IsEmpty(CmdTotal) = False Then
                        ' Nothing is run when the generated script is empty, so a table with no
                        ' differences costs one script build and no database change.
                        DDL.Run(CmdTotal, ConnStringOfAnyBusiness(db2), NONQUERY_FAIL)
                    End If
                End Sub

                ''' <summary>
                ''' Missing Table. Rows(only for missing)
                ''' Script to create the missing tables.
                ''' </summary>
                ''' <param name="db"></param>
                ''' <param name="db2"></param>
                ''' <param name="e"></param>
                ''' <returns></returns>
                ''' <remarks></remarks>
                <STAThread()> _
                Public Shared Function MissingTables(ByVal db As String, ByVal db2 As String, Optional ByVal e As ProgressEventArgs = Nothing) As Boolean
                    Dim Flag As Boolean = False
                    Dim dbCollation_isMatched As Boolean = Not IsDbCollationMatched(db, db2)
                    ' Type code "U" with eSqlJoin.TargetMissingsOnly asks TwoDBs.ObjectList for
                    ' user tables; each row gives the table name in object_nm.
                    Dim tbls As BindingSource = TwoDBs.ObjectList(db, db2, eSqlJoin.TargetMissingsOnly, "U", dbCollation_isMatched)
                    ' An empty list sets the result True and records it in
                    ' ActionReport.ResultAppend. The loop then does not run, so the method returns
                    ' True.
                    If tbls.Count <= 0 Then
                        Flag = True
                        DDL.MetaData.ActionReport.ResultAppend = Flag
                    End If

                    ' When there are rows, Flag is reset for each table, so the returned value is
                    ' the outcome of the last table whose name was not empty.
                    For Each dr As DataRowView In tbls
                        Dim ObjNm As String = ""
                        ObjNm = dr.Item("object_nm").ToString

                        If Not IsEmpty(ObjNm) Then
                            Dim sScript As String = ""
                            ' The CREATE script is generated from the source database db and then
                            ' run against db2, so the new table takes the source structure.
                            sScript = Scripts.CreateTable(ObjNm, db, True)

                            ' RUN.
                            Flag = False
                            Try
                                ' An empty script skips the Run but still reaches Flag = True
                                ' below, so a table with no script is reported as created.
                                If Not IsEmpty(sScript) Then
                                    ' Status Message.
                                    If e IsNot Nothing Then
                                        e.Message = "Creating table... " & ObjNm & " (" & db2 & ")"
                                        e.PerformStep()
                                    End If

                                    DDL.Run(sScript, ConnStringOfAnyBusiness(db2), NONQUERY_FAIL)
                                End If
                                ' This line is reached only if DDL.Run did not throw; an exception
                                ' jumps past it and leaves Flag False for the report line.
                                Flag = True
                            Catch ex As Exception

                            End Try

                            ' REPORT.
                            DDL.MetaData.ActionReport.Line(ObjNm, "Creating", Flag, IIf(Not Flag, sScript, ""))
                        End If
                    Next
                    ' Written after the loop even when no table was missing, so this step's report
                    ' block always gets its closing line.
                    DDL.MetaData.ActionReport.Line()

                    ' Example: three missing tables where only the last one fails returns False;
                    ' if only the first one fails, it returns True.
                    Return Flag
                End Function

                ''' <summary>
                ''' Missing Default Constraints
                ''' Create the missing default constraints.
                ''' </summary>
                ''' <param name="db"></param>
                ''' <param name="db2"></param>
                ''' <param name="e"></param>
                ''' <returns></returns>
                ''' <remarks></remarks>
                <STAThread()> _
                Public Shared Function MissingDFAll(ByVal db As String, ByVal db2 As String, Optional ByVal e As ProgressEventArgs = Nothing) As Boolean
                    Dim Flag As Boolean = False
                    ' Missing default constraints are listed with type code "D", the SQL Server
                    ' type for default constraints; each row gives the constraint name and its
                    ' table.
                    Dim dbCollation_isMatched As Boolean = Not IsDbCollationMatched(db, db2)
                    Dim DFs As BindingSource = TwoDBs.ObjectList(db, db2, eSqlJoin.TargetMissingsOnly, "D", dbCollation_isMatched)
                    If DFs.Count <= 0 Then
                        Flag = True
                        DDL.MetaData.ActionReport.ResultAppend = Flag
                    End If

                    For Each dr As DataRowView In DFs
                        Dim tableNm As String = ""
                        Dim ObjNm As String = ""
                        tableNm = dr.Item("table_nm").ToString
                        ObjNm = dr.Item("name").ToString

                        Dim sScript As String = ""
                        ' Definitions.DF returns a full ALTER TABLE ... ADD CONSTRAINT statement
                        ' read from the source catalog, or an empty string when the query fails.
                        sScript = Definitions.DF(ObjNm, db)
                        ' The source column is needed to find any default that already sits on the
                        ' same column in db2 under another name.
                        Dim ColumnName As String = Definitions.DfColumnName(ObjNm, db)

                        ' Build and run DF if not empty.
                        If Not String.IsNullOrEmpty(sScript) Then
                            ' Delete existing of NotMatched.
                            Flag = False
                            ' The drop and the create share one Try, so if the drop fails the
                            ' create is skipped and the object is reported as a failed create.
                            Try
                                ' SQL Server allows only one default per column, so an existing
                                ' default on the target column must be dropped before the source
                                ' default can be added.
                                If Not IsEmpty(ColumnName) Then
                                    ' The lookup runs in db2, where the existing constraint may
                                    ' have a different name from ObjNm.
                                    Dim ObjNm_nosyn As String = Definitions.DFGetName(tableNm, ColumnName, db2)
                                    If Not IsEmpty(ObjNm_nosyn) Then
                                        Dim sScriptDrop As String = "ALTER TABLE [dbo].[" & tableNm & "] DROP CONSTRAINT [" & ObjNm_nosyn & "]"

                                        ' DROP the DF.
                                        DDL.Run(sScriptDrop, ConnStringOfAnyBusiness(db2), NONQUERY_FAIL)
                                        ' Reaching this line means the DROP did not throw, so it
                                        ' is reported as a success with an empty detail text.
                                        DDL.MetaData.ActionReport.Line(ObjNm_nosyn, "Droping", True, IIf(False, sScript, ""))
                                    End If
                                End If

                                ' CREATE the DF.
                                ' Status Message.
                                If e IsNot Nothing Then
                                    ' The status message shows the target as db2.table, so the
                                    ' user can see which table receives the constraint.
                                    e.Message = "Adding DF Constraint... " & ObjNm & " (" & db2 & "." & tableNm & ")"
                                    e.PerformStep()
                                End If

                                ' When sScript is empty (for example because DF swallowed an
                                ' error) this object is skipped entirely and no report line is
                                ' written.
                                DDL.Run(sScript, ConnStringOfAnyBusiness(db2), NONQUERY_FAIL)
                                Flag = True
                            Catch ex As Exception

                            End Try

                            ' REPORT.
                            DDL.MetaData.ActionReport.Line(ObjNm, "Creating", Flag, IIf(Not Flag, sScript, ""))
                        End If
                    Next

                    DDL.MetaData.ActionReport.Line()
                    ' When at least one constraint was attempted, the result is that of the last
                    ' object whose script was not empty.
                    Return Flag
                End Function

                ''' <summary>
                ''' Missing Primary Key
                ''' Create the missing primary keys.
                ''' </summary>
                ''' <param name="db"></param>
                ''' <param name="db2"></param>
                ''' <param name="e"></param>
                ''' <returns></returns>
                ''' <remarks></remarks>
                <STAThread()> _
                Public Shared Function MissingPKAll(ByVal db As String, ByVal db2 As String, Optional ByVal e As ProgressEventArgs = Nothing) As Boolean
                    Dim Flag As Boolean = False
                    Dim dbCollation_isMatched As Boolean = Not IsDbCollationMatched(db, db2)
                    Dim PKs As BindingSource = TwoDBs.ObjectList(db, db2, eSqlJoin.TargetMissingsOnly, "PK", dbCollation_isMatched)
                    If PKs.Count <= 0 Then
                        Flag = True
                        DDL.MetaData.ActionReport.ResultAppend = Flag
                    End If

                    For Each dr As DataRowView In PKs
                        Dim tableNm As String = ""
                        Dim ObjNm As String = ""
                        tableNm = dr.Item("table_nm").ToString

                        ObjNm = dr.Item("name").ToString
                        Dim sScript As String = ""
                        ' Definitions.PK is looked up by table name and its text is prefixed with
                        ' "ALTER TABLE [dbo].[table] ADD " here, whereas Definitions.DF already
                        ' returns a complete statement.
                        sScript = Definitions.PK(tableNm, db)
                        ' The prefix is added only to a non-empty definition, so an empty result
                        ' stays empty and the object is skipped below.
                        If ModuleSystem.IsEmpty(sScript) = False Then
                            sScript = "ALTER TABLE [dbo].[" & tableNm & "] ADD " & sScript
                        End If

                        Dim ColumnName As String = ""
                        ' The primary key column is read from the source and used to locate a key
                        ' already present on the target table.
                        ColumnName = Definitions.PKColumnName(tableNm, db)

                        ' Build and run PK if not empty.
                        If Not String.IsNullOrEmpty(sScript) Then
                            ' Delete existing of PK if NotMatched.
                            Flag = False
                            Try
                                ' A table can have only one primary key, so any existing key in
                                ' db2 is dropped before the source key is added.
                                If Not IsEmpty(ColumnName) Then
                                    Dim PK_nosyn As String = ("")
                                    PK_nosyn = Definitions.PKGetName(tableNm, ColumnName, db2)

                                    If Not IsEmpty(PK_nosyn) Then
                                        ' Example for table Item whose target key is named PK_Old:
                                        ' "ALTER TABLE [dbo].[Item] DROP CONSTRAINT [PK_Old]".
                                        Dim sScript_DropPK As String = "ALTER TABLE [dbo].[" & tableNm & "] DROP CONSTRAINT [" & PK_nosyn & "]"
                                        DDL.Run(sScript_DropPK, ConnStringOfAnyBusiness(db2), NONQUERY_FAIL)
                                        DDL.MetaData.ActionReport.Line(PK_nosyn, "Droping", True, IIf(False, sScript, ""))
                                    End If
                                End If

                                ' Status Message.
                                If e IsNot Nothing Then
                                    e.Message = "Adding Primary Key Constraint... " & ObjNm & " (" & db2 & "." & tableNm & ")"
                                    e.PerformStep()
                                End If

                                ' ObjNm is used only in the message and report text; the script
                                ' itself was built from the table name alone.
                                DDL.Run(sScript, ConnStringOfAnyBusiness(db2), NONQUERY_FAIL)
                                Flag = True
                            Catch ex As Exception

                            End Try

                            ' REPORT.
                            DDL.MetaData.ActionReport.Line(ObjNm, "Creating", Flag, IIf(Not Flag, sScript, ""))
                        End If
                    Next

                    DDL.MetaData.ActionReport.Line()
                    ' The result is that of the last table with a non-empty key script, or True
                    ' when the list was empty.
                    Return Flag
                End Function

                ''' <summary>
                ''' Missing Foreign Key
                ''' Create the missing foreign keys.
                ''' </summary>
                ''' <param name="db"></param>
                ''' <param name="db2"></param>
                ''' <param name="e"></param>
                ''' <returns></returns>
                ''' <remarks></remarks>
                <STAThread()> _
                Public Shared Function MissingFKAll(ByVal db As String, ByVal db2 As String, Optional ByVal e As ProgressEventArgs = Nothing) As Boolean
                    Dim Flag As Boolean = False
                    Dim dbCollation_isMatched As Boolean = Not IsDbCollationMatched(db, db2)
                    Dim FKs As BindingSource = TwoDBs.ObjectList(db, db2, eSqlJoin.TargetMissingsOnly, "F", dbCollation_isMatched)
                    If FKs.Count <= 0 Then
                        Flag = True
                        DDL.MetaData.ActionReport.ResultAppend = Flag
                    End If

                    For Each dr As DataRowView In FKs
                        Dim tableNm As String = ""
                        Dim ObjNm As String = ""
                        tableNm = dr.Item("table_nm").ToString
                        ObjNm = dr.Item("name").ToString
                        Dim sScript As String = ""
                        ' Definitions.FK is built from the source constraint name and source
                        ' database, and the script runs against db2 unchanged.
                        sScript = Definitions.FK(ObjNm, db, False)
                        ' The column lets FKGetName find a foreign key on the same target column
                        ' that may have a different name.
                        Dim ColumnName As String = Definitions.FKColumnName(ObjNm, db)

                        ' Build and run FK if not empty.
                        If Not String.IsNullOrEmpty(sScript) Then
                            ' Delete existing of NotMatched.
                            Flag = False
                            Try
                                If Not IsEmpty(ColumnName) Then
                                    ' A matching foreign key found in db2 is dropped first, inside
                                    ' the same Try as the create, so a failed drop also skips the
                                    ' create.
                                    Dim ObjNm_nosyn As String = Definitions.FKGetName(tableNm, ColumnName, db2)

                                    If Not IsEmpty(ObjNm_nosyn) Then
                                        Dim sScriptDrop As String = "ALTER TABLE [dbo].[" & tableNm & "] DROP CONSTRAINT [" & ObjNm_nosyn & "]"
                                        DDL.Run(sScriptDrop, ConnStringOfAnyBusiness(db2), NONQUERY_FAIL)
                                        DDL.MetaData.ActionReport.Line(ObjNm_nosyn, "Droping", True, IIf(False, sScript, ""))
                                    End If
                                End If

                                ' Status Message.
                                If e IsNot Nothing Then
                                    e.Message = "Adding FK Constraint... " & ObjNm & " (" & db2 & "." & tableNm & ")"
                                    e.PerformStep()
                                End If

                                DDL.Run(sScript, ConnStringOfAnyBusiness(db2), NONQUERY_FAIL)
                                Flag = True
                            Catch ex As Exception

                            End Try

                            ' REPORT.
                            DDL.MetaData.ActionReport.Line(ObjNm, "Creating", Flag, IIf(Not Flag, sScript, ""))
                        End If
                    Next

                    DDL.MetaData.ActionReport.Line()
                    Return Flag
                End Function

                ''' <summary>
                ''' Drop views.
                ''' </summary>
                ''' <param name="db"></param>
                ''' <param name="db2"></param>
                ''' <returns></returns>
                ''' <remarks></remarks>
                <STAThread()> _
                Public Shared Function DropViewsAll(ByVal db As String, ByVal db2 As String, Optional ByVal e As ProgressEventArgs = Nothing) As Boolean
                    Dim flag As Boolean = False
                    ' Views are read from the target db2 with an empty filter, so every view in
                    ' db2 is dropped, including views with no counterpart in db.
                    Dim views As BindingSource = GetAsBs.ViewList(db2, "")

                    For Each view As DataRowView In views
                        Dim ViewNm As String = ""
                        ViewNm = view("name").ToString
                        If Not IsEmpty(ViewNm) Then
                            ' The view name is bracketed without a schema, so SQL Server resolves
                            ' it through the connection user's default schema.
                            Dim Script As String = "DROP VIEW [" & ViewNm & "]"
                            flag = False
                            Try
                                If Not IsEmpty(Script) Then
                                    ' Status Message.
                                    If e IsNot Nothing Then
                                        e.Message = "Removing view... " & ViewNm & " (" & db2 & ")"
                                        e.PerformStep()
                                    End If

                                    DDL.Run(Script, ConnStringOfAnyBusiness(db2), NONQUERY_FAIL)
                                End If
                                flag = True
                            Catch ex As Exception

                            End Try

                            DDL.MetaData.ActionReport.Line(ViewNm, "Removing", flag, IIf(Not flag, Script, ""))
                        End If
                    Next
                    DDL.MetaData.ActionReport.Line()

                    Return flag
                End Function

                ''' <summary>
                ''' Copy views.
                ''' </summary>
                ''' <param name="db"></param>
                ''' <param name="db2"></param>
                ''' <returns></returns>
                ''' <remarks></remarks>
                <STAThread()> _
                Public Shared Function CopyViewsAll(ByVal db As String, ByVal db2 As String, Optional ByVal e As ProgressEventArgs = Nothing) As Boolean
                    Dim flag As Boolean = False
                    ' Views are listed from the source database db and created in db2 one at a
                    ' time in list order.
                    Dim views As BindingSource = GetAsBs.ViewList(db, "")

                    For Each view As DataRowView In views
                        Dim ViewNm As String = ""
                        ViewNm = view("name").ToString
                        If Not IsEmpty(ViewNm) Then
                            ' The definition text comes from the source database and is run
                            ' unchanged against db2.
                            Dim Script As String = Definitions.View(ViewNm, db)
                            flag = False
                            Try
                                If Not IsEmpty(Script) Then
                                    ' Status Message.
                                    If e IsNot Nothing Then
                                        e.Message = "Copying view... " & ViewNm & " (" & db2 & ")"
                                        e.PerformStep()
                                    End If

                                    DDL.Run(Script, ConnStringOfAnyBusiness(db2), NONQUERY_FAIL)
                                End If
                                flag = True
                            Catch ex As Exception

                            End Try

                            DDL.MetaData.ActionReport.Line(ViewNm, "Creating", flag, IIf(Not flag, Script, ""))
                        End If
                    Next
                    DDL.MetaData.ActionReport.Line()

                    Return flag
                End Function

                ''' <summary>
                ''' Drop Stored procedures.
                ''' </summary>
                ''' <param name="db"></param>
                ''' <param name="db2"></param>
                ''' <returns></returns>
                ''' <remarks></remarks>
                <STAThread()> _
                Public Shared Function DropStoredProceduresAll(ByVal db As String, ByVal db2 As String, Optional ByVal e As ProgressEventArgs = Nothing) As Boolean
                    Dim flag As Boolean = False
                    ' Type code "P" lists every stored procedure in the target db2, so all of them
                    ' are dropped, not only those that also exist in db.
                    Dim procedures As BindingSource = GetAsBs.ObjectList(db2, "P")
                    For Each view As DataRowView In procedures
                        Dim name As String = ("")
                        name = view("name").ToString
                        If Not IsEmpty(name) Then
                            ' Unlike views, procedures are dropped with an explicit [dbo] schema.
                            Dim Script As String = "DROP PROCEDURE [dbo].[" & name & "]"
                            flag = False
                            Try
                                If Not IsEmpty(Script) Then
                                    ' Status Message.
                                    If e IsNot Nothing Then
                                        e.Message = "Removing Stored Procedures... " & name & " (" & db2 & ")"
                                        e.PerformStep()
                                    End If

                                    DDL.Run(Script, ConnStringOfAnyBusiness(db2), NONQUERY_FAIL)
                                End If
                                flag = True
                            Catch ex As Exception

                            End Try

                            DDL.MetaData.ActionReport.Line(name, "Removing", flag, IIf(Not flag, Script, ""))
                        End If
                    Next
                    DDL.MetaData.ActionReport.Line()

                    Return flag
                End Function

                ''' <summary>
                ''' Copy Stored procedures.
                ''' </summary>
                ''' <param name="db"></param>
                ''' <param name="db2"></param>
                ''' <returns></returns>
                ''' <remarks></remarks>
                <STAThread()> _
                Public Shared Function CopyStoredProceduresAll(ByVal db As String, ByVal db2 As String, Optional ByVal e As ProgressEventArgs = Nothing) As Boolean
                    Dim flag As Boolean = False
                    Dim Script As String = ("")
                    ' Every source procedure is copied, not only those missing in db2; a name
                    ' clash in db2 surfaces as a failed Run and a failed report line.
                    Dim procedures As BindingSource = GetAsBs.ObjectList(db, "P")
                    For Each view As DataRowView In procedures
                        Dim name As String = ("")
                        name = view("name").ToString
                        If Not IsEmpty(name) Then
                            ' Script is declared outside the loop and reassigned for each
                            ' procedure, so a failed report line always shows the current
                            ' procedure's text.
                            Script = Definitions.StoredProcedure(name, db)
                            ' A trailing newline is appended to every definition before it is
                            ' tested and run.
                            Script = Script & vbNewLine
                            flag = False
                            Try
                                If Not IsEmpty(Script) Then
                                    ' Status Message.
                                    If e IsNot Nothing Then
                                        e.Message = "Copying StoreProcedures... " & name & " (" & db2 & ")"
                                        e.PerformStep()
                                    End If

                                    DDL.Run(Script, ConnStringOfAnyBusiness(db2), NONQUERY_FAIL)
                                    ' Here success is recorded only after a Run; a procedure whose
                                    ' script counts as empty stays False, unlike views and tables,
                                    ' where an empty script counts as success.
                                    flag = True
                                End If
                            Catch ex As Exception

                            End Try

                            DDL.MetaData.ActionReport.Line(name, "Creating", flag, IIf(Not flag, Script, ""))
                        End If
                    Next

                    DDL.MetaData.ActionReport.Line()
                    Return flag
                End Function

                ''' <summary>
                ''' Missing Stored procedures.
                ''' Copy missing.
                ''' </summary>
                ''' <param name="db"></param>
                ''' <param name="db2"></param>
                ''' <returns></returns>
                ''' <remarks></remarks>
                <STAThread()> _
                Public Shared Function MissingStoredProcedures(ByVal db As String, ByVal db2 As String, Optional ByVal e As ProgressEventArgs = Nothing) As Boolean
                    Dim flag As Boolean = False

                    ' Each procedure is created and reported on its own. The function returns
                    ' False if any procedure fails.
                    Dim allOk As Boolean = True
                    Try
                        ' The list comes from TwoDBs.ObjectList with eSqlJoin.TargetMissingsOnly
                        ' and type "P", and False is passed as the last argument without a
                        ' collation check.
                        Dim procedures As BindingSource = TwoDBs.ObjectList(db, db2, eSqlJoin.TargetMissingsOnly, "P", False)
                        For Each procedure As DataRowView In procedures
                            Dim name As String = ("")
                            name = procedure("name").ToString
                            If Not IsEmpty(name) Then
                                Dim Script As String = Definitions.StoredProcedure(name, db)
                                If Not IsEmpty(Script) Then
                                    ' Status Message.
                                    If e IsNot Nothing Then
                                        e.Message = "Creating stored procedure... " & name & " (" & db2 & ")"
                                        e.PerformStep()
                                    End If

                                    Dim flag2 As Boolean = False
                                    Try
                                        DDL.Run(Script, ConnStringOfAnyBusiness(db2), NONQUERY_FAIL)
                                        flag2 = True
                                    Catch exRun As Exception
                                    End Try
                                    ' AND-ing each result means one failed procedure makes the
                                    ' method return False, whatever its position in the list.
                                    ' Example: results True, False, True give False.
                                    allOk = allOk And flag2
                                    DDL.MetaData.ActionReport.Line(name, "Creating", flag2, IIf(Not flag2, Script, ""))
                                End If
                            End If
                        Next
                        ' flag gets allOk only when the whole loop finishes. If the listing or a
                        ' definition lookup throws, the outer Catch leaves flag False. An empty
                        ' list returns True without touching ActionReport.ResultAppend.
                        flag = allOk
                    Catch ex As Exception

                    End Try
                    ' Unlike the other bulk methods, no closing ActionReport.Line() is written
                    ' here.
                    Return flag
                End Function

            End Class


            Partial Public NotInheritable Class Definitions

                ''' <summary>
                ''' Returns a routine's body text by name from INFORMATION_SCHEMA.ROUTINES in
                ''' database db.
                ''' </summary>
                Public Shared Function FN(ByVal FN_nm As String, ByVal db As String) As String
                    Dim retVal As String = ""
                    retVal = "select [ROUTINE_DEFINITION] " & vbCrLf
                    retVal += "from [INFORMATION_SCHEMA].[ROUTINES] " & vbCrLf
                    ' The name is passed through oLIB.Strings.ToSave before being placed into the
                    ' query text.
                    retVal += "where [ROUTINE_NAME] = " & oLIB.Strings.ToSave(FN_nm)

                    ' There is no Try here, so query errors reach the caller, unlike DF below.
                    Return oSQL.Run.GetValue(retVal, ConnStringOfAnyBusiness(db)).ToString
                End Function

                ''' <summary>
                ''' Builds the complete statement that recreates one named default constraint, so
                ''' callers can run it directly against another database.
                ''' </summary>
                Friend Shared Function DF(ByVal dfName As String, ByVal db As String) As String
                    Dim DefaultValue As String = ""
                    Dim sql As String = "SELECT" & vbCrLf
                    ' OBJECT_NAME and COL_NAME turn the constraint's parent ids into table and
                    ' column names. Example: a constraint DF_Item_Qty on Item.Qty with definition
                    ' ((0)) yields "ALTER TABLE [dbo].[Item] ADD CONSTRAINT [DF_Item_Qty] DEFAULT
                    ' ((0)) FOR [Qty]". The schema is always written as dbo.
                    sql += "'ALTER TABLE [dbo].['+OBJECT_NAME(i.parent_object_id)+'] ADD CONSTRAINT ['+i.name+'] DEFAULT '+i.definition+' FOR ['+COL_NAME(i.parent_object_id,i.parent_column_id)+']' AS DF " & vbCrLf
                    sql += "FROM sys.default_constraints AS i " & vbCrLf
                    ' The match is on the constraint name only, so the same name found in another
                    ' schema would also be returned.
                    sql += "WHERE i.name = " & oLIB.Strings.ToSave(dfName) & vbCrLf

                    ' A failed query is swallowed and DefaultValue stays an empty string;
                    ' MissingDFAll then skips that constraint without writing a report line.
                    Try
                        DefaultValue = oSQL.Run.GetValue(sql, ConnStringOfAnyBusiness(db))
                    Catch ex As Exception

                    End Try
                    Return DefaultValue
                End Function

                ''' <summary>
                ''' Despite its name, this returns the whole ALTER TABLE statement from DF, not just
                ''' the default expression.
                ''' </summary>
                Friend Shared Function DefaultValue(ByVal dfName As String, ByVal db As String) As String
                    Return Definitions.DF(dfName, db)
                End Function

            End Class

        End Class

    End Class

End Class
End Namespace
