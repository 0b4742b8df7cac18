' Copies schema objects from database db1 into database db2 on SQL Server. It first finds the
' objects in db2 whose names also exist in db1 and drops them in one batch. It then reads the db1
' objects whose names are now absent from db2 and re-creates them in a fixed order: tables, views,
' triggers, foreign keys, then stored procedures. Each DDL run is bracketed by
' WaitWind.Start/Stop. Each step's outcome is appended to the caller's ByRef OperationNo counter
' and OperationMsg log.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports HisabSys.oMsg
Imports HisabSys.SystemData
Imports HisabSys.ZENVAREX

Namespace HisabSys.DataMaster
Partial Public NotInheritable Class oSQL
#Region "DDL ,Create Alter Drop"

    Partial Public NotInheritable Class DDL
        Partial Public NotInheritable Class MetaData

#Region "COMPARE AND PUBLISH"
            ''' <summary>
            ''' Returns True once every step has been attempted, and False on bad input or on any
            ''' exception. OperationNo and OperationMsg are ByRef and only ever added to, so a
            ''' caller can pass counters that already hold entries from earlier calls and get one
            ''' continuous numbered log.
            ''' </summary>
            Friend Shared Function CopyAbsentObjAllFromDb1ToDb2(ByVal db1 As String, ByVal db2 As String, Optional ByRef OperationNo As Integer = 0, Optional ByRef OperationMsg As String = "") As Boolean
                ' An empty name or a database that IsDatabaseExist5 rejects ends the call at once,
                ' before any SQL is built or run.
                If db1.Length() <= 0 Then Return False
                If Not IsDatabaseExist5(db1) Then Return False

                If db2.Length() <= 0 Then Return False
                If Not IsDatabaseExist5(db2) Then Return False
                ' The names are compared case-insensitively, so "Sales" and "SALES" count as the
                ' same database and nothing is copied.
                If db1.ToLower() = db2.ToLower() Then Return False

                ' Holds the result of the most recent DDL run. It is reused by every step, so each
                ' log entry reports the run just before it.
                Dim tmr_done As Boolean = False
                If db1.Length > 0 AndAlso db2.Length > 0 Then
                    Dim script As String = ""

                    ' dj_type ranks object kinds: 1 foreign key, 2 trigger, 3 primary key, 4
                    ' default, 5 table, 6 view, 7 procedure. The later steps filter on this number
                    ' and the drop loop relies on the ORDER BY it feeds.
                    Dim sql As String = "SELECT"
                    sql &= vbCrLf & "CASE"
                    sql &= vbCrLf & "WHEN o.type='F' THEN 1"
                    sql &= vbCrLf & "WHEN o.type='TR' THEN 2"
                    sql &= vbCrLf & "WHEN o.type='PK' THEN 3"
                    sql &= vbCrLf & "WHEN o.type='D' THEN 4"
                    sql &= vbCrLf & "WHEN o.type='U' THEN 5"
                    sql &= vbCrLf & "WHEN o.type='V' THEN 6"
                    sql &= vbCrLf & "WHEN o.type='P' THEN 7"
                    sql &= vbCrLf & "END dj_type,"
                    sql &= vbCrLf & "OBJECT_NAME(o.parent_object_id) AS TableName,*"
                    ' The database names are spliced in as three-part prefixes. The query reads
                    ' db2's sys.objects while the correlated subquery looks up the same name in
                    ' db1's sys.objects.
                    sql &= vbCrLf & "FROM " & db2 & ".sys.objects o"
                    ' The correlated subquery keeps only db2 objects whose name also occurs in
                    ' db1, limited to the seven kinds listed below.
                    sql &= vbCrLf & "WHERE o.name = ("
                    sql &= vbCrLf & "SELECT " & db1 & ".sys.objects.name "
                    sql &= vbCrLf & "FROM " & db1 & ".sys.objects "
                    sql &= vbCrLf & "WHERE " & db1 & ".sys.objects.name=o.name "
                    sql &= vbCrLf & ")"
                    sql &= vbCrLf & "AND (o.type='U' OR o.type='V' OR o.type='D'"
                    sql &= vbCrLf & "OR o.type='F' OR o.type='TR' OR o.type='PK' OR o.type='P')"
                    ' Sorting by dj_type emits foreign-key drops first and tables after
                    ' constraints, triggers and defaults. A table is then no longer referenced or
                    ' constrained when its DROP TABLE runs in the same batch.
                    sql &= vbCrLf & "ORDER BY dj_type,o.object_id"
                    Try
                        Dim conn1 As String = ConnStringOfAnyBusiness(db1)

                        Dim conn2 As String = ConnStringOfAnyBusiness(db2)
                        ' Runs through conn2. The result is reused later for a different query, so
                        ' the variable holds db2 rows only during this drop phase.
                        Dim bsObjFromDb2 As BindingSource = GetBs(sql, conn2)

                        ' Chooses between a database-qualified name and a plain [dbo] name in the
                        ' drop statements below.
                        Dim OkForTableCol As Boolean = False

                        ' The drops below run only when db2 shares at least one object name with
                        ' db1; the copy phase after them runs either way.
                        If bsObjFromDb2.Count > 0 Then
                            ' Each row adds one statement to a single script. Nothing runs until
                            ' the loop ends, so one batch removes all matching objects.
                            For Each foundRow As DataRowView In bsObjFromDb2
                                Dim dj_type As Object = foundRow.Item("dj_type")
                                If dj_type = 1 Then
                                    If OkForTableCol Then
                                        script &= "ALTER TABLE [" & db1 & "].[dbo].[" & foundRow.Item("TableName").ToString() & "] "
                                        script &= "DROP CONSTRAINT [" & foundRow.Item("name").ToString() & "] " & vbCrLf & vbCrLf
                                    Else
                                        script &= "ALTER TABLE [dbo].[" & foundRow.Item("TableName").ToString() & "] "
                                        script &= "DROP CONSTRAINT [" & foundRow.Item("name").ToString() & "] " & vbCrLf & vbCrLf
                                    End If
                                ElseIf dj_type = 2 Then
                                    If OkForTableCol Then
                                        script &= "DROP TRIGGER [" & db1 & "].[dbo].[" & foundRow.Item("name").ToString() & "] " & vbCrLf & vbCrLf
                                    Else
                                        script &= "DROP TRIGGER [dbo].[" & foundRow.Item("name").ToString() & "] " & vbCrLf & vbCrLf
                                    End If
                                ElseIf dj_type = 3 Then
                                    ' ScriptPrimaryKeyDrop gets db2, the parent table name and the
                                    ' flag. Its returned text is appended to the same batch as the
                                    ' other drops.
                                    script &= ScriptPrimaryKeyDrop(db2, foundRow.Item("TableName").ToString(),
                                                                OkForTableCol) & vbCrLf & vbCrLf
                                ElseIf dj_type = 4 Then
                                    If OkForTableCol Then
                                        script &= "ALTER TABLE [" & db2 & "].[dbo].[" & foundRow.Item("TableName").ToString() & "] DROP CONSTRAINT [" & foundRow.Item("name").ToString() & "]" & vbCrLf & vbCrLf
                                    Else
                                        script &= "ALTER TABLE [dbo].[" & foundRow.Item("TableName").ToString() & "] DROP CONSTRAINT [" & foundRow.Item("name").ToString() & "]" & vbCrLf & vbCrLf
                                    End If
                                ElseIf dj_type = 5 Then
                                    ' A table whose name contains "company" in any letter case is
                                    ' never dropped. The table copy step below skips such names
                                    ' too, so those tables in db2 are left as they are.
                                    If Not foundRow("name").ToString().ToLower().Contains("company") Then
                                        If OkForTableCol Then
                                            script &= "DROP TABLE [" & db2 & "].[dbo].[" & foundRow.Item("name").ToString() & "]" & vbCrLf & vbCrLf
                                        Else
                                            script &= "DROP TABLE [" & db2 & "].[dbo].[" & foundRow.Item("name").ToString() & "]" & vbCrLf & vbCrLf
                                        End If
                                    End If
                                ElseIf dj_type = 6 Then
                                    If OkForTableCol Then
                                        script &= "DROP VIEW [" & db2 & "].[dbo].[" & foundRow.Item("name").ToString() & "]" & vbCrLf & vbCrLf
                                    Else
                                        script &= "DROP VIEW [dbo].[" & foundRow.Item("name").ToString() & "]" & vbCrLf & vbCrLf
                                    End If
                                ElseIf dj_type = 7 Then
                                    ' Procedures are always dropped by their plain [dbo] name,
                                    ' with no flag check.
                                    script &= "DROP PROCEDURE [dbo].[" & foundRow.Item("name").ToString() & "]" & vbCrLf & vbCrLf
                                End If
                            Next
                            If SystemData.Master.z_user Then
                            End If
                            If script.Length > 0 Then
                                WaitWind.Start()
                                ' The drop batch runs on conn2 before the copy phase. Because of
                                ' this, the objects it removes are treated as absent by the next
                                ' query and get re-created from db1.
                                tmr_done = oSQL.DDL.Run(script, conn2, NONQUERY_FAIL)
                                WaitWind.Stop(Nothing)
                                OperationNo += 1
                                ' With an empty log and OperationNo 0, the entry reads "1] Removes
                                ' matching objects(Success):  From A To B". A False result from
                                ' Run gives "(Partly Success)" instead.
                                OperationMsg &= If(OperationMsg.Length > 0, vbCrLf, "") & OperationNo.ToString() & "] Removes matching objects" & If(tmr_done, "(Success)", "(Partly Success)") & ": " & " From " & db1 & " To " & db2
                            End If
                        End If

                            ' Mirrors the first query with the roles swapped. It lists db1 objects
                            ' whose names are NOT in db2, using the same dj_type numbering and
                            ' order.
                            sql = "SELECT"
                            sql &= vbCrLf & "CASE"
                            sql &= vbCrLf & "WHEN o.type='F' THEN 1"
                            sql &= vbCrLf & "WHEN o.type='TR' THEN 2"
                            sql &= vbCrLf & "WHEN o.type='PK' THEN 3"
                            sql &= vbCrLf & "WHEN o.type='D' THEN 4"
                            sql &= vbCrLf & "WHEN o.type='U' THEN 5"
                            sql &= vbCrLf & "WHEN o.type='V' THEN 6"
                            sql &= vbCrLf & "WHEN o.type='P' THEN 7"
                            sql &= vbCrLf & "END dj_type,"
                            sql &= vbCrLf & "OBJECT_NAME(o.parent_object_id) AS TableName,*"
                            sql &= vbCrLf & "FROM " & db1 & ".sys.objects o"
                            sql &= vbCrLf & "WHERE o.name NOT IN ("
                            sql &= vbCrLf & "SELECT " & db2 & ".sys.objects.name "
                            sql &= vbCrLf & "FROM " & db2 & ".sys.objects "
                            sql &= vbCrLf & "WHERE " & db2 & ".sys.objects.name=o.name "
                            sql &= vbCrLf & ")"
                            sql &= vbCrLf & "AND (o.type='U' OR o.type='V' OR o.type='D'"
                            sql &= vbCrLf & "OR o.type='F' OR o.type='TR' OR o.type='PK' OR o.type='P')"
                            sql &= vbCrLf & "ORDER BY dj_type,o.object_id"

                            ' Both databases are named with three-part prefixes in the text, so
                            ' the query can run on the master connection. From here on,
                            ' bsObjFromDb2 holds db1 objects, and each later step narrows it with
                            ' Filter.
                            bsObjFromDb2 = GetBs(sql, MasterConnString)
                            ' The first pass handles tables only, so views, triggers and keys
                            ' created later can refer to them.
                            bsObjFromDb2.Filter = "dj_type = 5"
                            For Each foundRow As DataRowView In bsObjFromDb2
                                Dim TblNm As String = ""
                                ' Table names starting with an underscore are never copied.
                                If foundRow("name").ToString().Substring(0, 1) <> "_" Then
                                    TblNm = foundRow("name").ToString()

                                    If TblNm.Length > 0 Then
                                        If Not foundRow("name").ToString().ToLower().Contains("company") Then
                                            ' Rechecks db2 through conn2 right before copying. A
                                            ' table is copied only if it is still missing there,
                                            ' and a log entry is added only when
                                            ' CopyTableFromDb1ToDb2 reports success.
                                            If Not IsTableExist5(TblNm, conn2) Then
                                                tmr_done = CopyTableFromDb1ToDb2(TblNm, db1, db2, True)
                                                If tmr_done Then
                                                    OperationNo += 1
                                                    OperationMsg &= If(OperationMsg.Length > 0, vbCrLf, "") & OperationNo.ToString() & "] Copied table: " & TblNm & " From " & db1 & " To " & db2
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                            bsObjFromDb2.Filter = "dj_type = 6"

                            ' Becomes True once any absent view turns out to reference a table or
                            ' view, and stays True after that. It switches on the two dependency
                            ' passes further down.
                            Dim WritingUnionView As Boolean = False
                            For Each foundRow As DataRowView In bsObjFromDb2
                                ' Counts the objects this view uses in db1, per VIEW_TABLE_USAGE.
                                ' A count above zero marks a view that depends on other objects;
                                ' such a view is deferred to the passes below rather than created
                                ' here.
                                Dim viewIsSingle As Boolean = oSQL.Run.GetValue("Select count(TABLE_NAME) from INFORMATION_SCHEMA.VIEW_TABLE_USAGE where VIEW_NAME=" & oLIB.Strings.ToSave(foundRow.Item("name").ToString()), conn1) > 0
                                WritingUnionView = If(WritingUnionView, WritingUnionView, viewIsSingle)
                                If Not viewIsSingle Then
                                    Dim ViewNm As String = foundRow.Item("name").ToString()
                                    Dim sql2 As String = "SELECT view_definition FROM INFORMATION_SCHEMA.VIEWS AS i " & vbCrLf
                                    sql2 &= "WHERE i.TABLE_NAME=" & oLIB.Strings.ToSave(foundRow.Item("name").ToString())
                                    ' INFORMATION_SCHEMA.VIEWS gives the view's CREATE VIEW text
                                    ' from db1. That text is run unchanged on conn2.
                                    Dim bsObjArray2 As BindingSource = GetBs(sql2, conn1)
                                    If bsObjArray2.Count > 0 Then
                                        For Each foundRow2 As DataRowView In bsObjArray2
                                            script = ""

                                            script = foundRow2.Item("view_definition").ToString()

                                            ' An empty definition is not run and adds no log
                                            ' entry.
                                            If script.Length > 0 Then
                                                WaitWind.Start()
                                                tmr_done = oSQL.DDL.Run(script, conn2, NONQUERY_FAIL)
                                                WaitWind.Stop(Nothing)
                                                OperationNo += 1
                                                OperationMsg &= If(OperationMsg.Length > 0, vbCrLf, "") & OperationNo.ToString() & "] Copied View: " & ViewNm & If(tmr_done, " (Success)", " (Fail)") & ": " & " From " & db1 & " To " & db2
                                            End If
                                        Next
                                    End If
                                End If
                            Next
                            ' These two passes run only if at least one absent view depended on
                            ' other objects. They work from every dependency recorded in db1, not
                            ' just the absent views.
                            If WritingUnionView Then
                                ' Lists every object that some db1 view depends on. Only those
                                ' that are themselves views have a row in
                                ' INFORMATION_SCHEMA.VIEWS, so only they yield a definition, and
                                ' referenced views are created before the views that use them.
                                sql = "select distinct TABLE_NAME as name" & vbCrLf
                                sql &= "from INFORMATION_SCHEMA.VIEW_TABLE_USAGE"
                                Dim bsViews As BindingSource = GetBs(sql, conn1)
                                If bsViews.Count > 0 Then
                                    For Each foundRow As DataRowView In bsViews
                                        Dim viewName As String = foundRow.Item("name").ToString()
                                        ' The dependency is created only if db2 has no view of
                                        ' that name, checked by name in db2's sys.views.
                                        Dim TableExistInDB2 As Boolean = (oSQL.Run.GetValue("SELECT COUNT(name) FROM sys.views WHERE name=" & oLIB.Strings.ToSave(viewName.ToString()), conn2) > 0)

                                        If Not TableExistInDB2 Then
                                            Dim sql2 As String = "SELECT view_definition FROM INFORMATION_SCHEMA.VIEWS AS i " & vbCrLf
                                            sql2 &= "WHERE i.TABLE_NAME=" & oLIB.Strings.ToSave(foundRow.Item("name").ToString())
                                            Dim bsObjArray2 As BindingSource = GetBs(sql2, conn1)
                                            If bsObjArray2.Count > 0 Then
                                                For Each foundRow2 As DataRowView In bsObjArray2
                                                    script = foundRow2.Item("view_definition").ToString()

                                                    If script.Length > 0 Then
                                                        WaitWind.Start()
                                                        tmr_done = oSQL.DDL.Run(script, conn2, NONQUERY_FAIL)
                                                        WaitWind.Stop(Nothing)
                                                        OperationNo += 1
                                                        OperationMsg &= If(OperationMsg.Length > 0, vbCrLf, "") & OperationNo.ToString() & "] Copied View: " & viewName & If(tmr_done, " (Success)", " (Fail)") & ": " & " From " & db1 & " To " & db2
                                                    End If
                                                Next
                                            End If
                                        End If
                                    Next
                                End If

                                ' Lists every db1 view that depends on something. Each one's
                                ' definition is run on conn2 without first checking db2, and the
                                ' outcome is logged as Success or Fail.
                                sql = "select distinct VIEW_NAME as name" & vbCrLf
                                sql &= "from INFORMATION_SCHEMA.VIEW_TABLE_USAGE"
                                bsViews = GetBs(sql, conn1)
                                If bsViews.Count > 0 Then
                                    For Each foundRow As DataRowView In bsViews
                                        Dim ViewNm As String = foundRow.Item("name").ToString()
                                        Dim sql2 As String = "SELECT view_definition FROM INFORMATION_SCHEMA.VIEWS AS i " & vbCrLf
                                        sql2 &= "WHERE i.TABLE_NAME=" & oLIB.Strings.ToSave(foundRow.Item("name").ToString())
                                        Dim bsObjArray2 As BindingSource = GetBs(sql2, conn1)
                                        If bsObjArray2.Count > 0 Then
                                            For Each foundRow2 As DataRowView In bsObjArray2
                                                script = foundRow2.Item("view_definition").ToString()

                                                If script.Length > 0 Then
                                                    WaitWind.Start()
                                                    tmr_done = oSQL.DDL.Run(script, conn2, NONQUERY_FAIL)
                                                    WaitWind.Stop(Nothing)
                                                    OperationNo += 1
                                                    OperationMsg &= If(OperationMsg.Length > 0, vbCrLf, "") & OperationNo.ToString() & "] Copied View: " & ViewNm & If(tmr_done, " (Success)", " (Fail)") & ": " & " From " & db1 & " To " & db2
                                                End If
                                            Next
                                        End If
                                    Next
                                End If
                            End If

                            bsObjFromDb2.Filter = "dj_type = 3"
                            bsObjFromDb2.Filter = "dj_type = 4"

                            ' Triggers come after tables and views, since each trigger is created
                            ' on a table that must already exist in db2.
                            bsObjFromDb2.Filter = "dj_type = 2"
                            For Each foundRow As DataRowView In bsObjFromDb2
                                sql = "SELECT sys1.name trigger_name," & vbCrLf
                                sql &= "sys2.name table_name,OBJECT_DEFINITION(sys1.id) trigger_body,c.encrypted is_encripted," & vbCrLf
                                sql &= "CASE" & vbCrLf
                                sql &= "WHEN OBJECTPROPERTY(sys1.id, 'ExecIsTriggerDisabled') = 1" & vbCrLf
                                sql &= "THEN 0 ELSE 1" & vbCrLf
                                sql &= "END trigger_enabled," & vbCrLf
                                sql &= "CASE" & vbCrLf
                                sql &= "WHEN OBJECTPROPERTY(sys1.id, 'ExecIsInsertTrigger') = 1 THEN 'INSERT'" & vbCrLf
                                sql &= "WHEN OBJECTPROPERTY(sys1.id, 'ExecIsUpdateTrigger') = 1 THEN 'UPDATE'" & vbCrLf
                                sql &= "WHEN OBJECTPROPERTY(sys1.id, 'ExecIsDeleteTrigger') = 1 THEN 'DELETE'" & vbCrLf
                                sql &= "END trigger_event," & vbCrLf
                                sql &= "CASE WHEN OBJECTPROPERTY(sys1.id, 'ExecIsInsteadOfTrigger') = 1" & vbCrLf
                                sql &= "THEN 'INSTEAD OF' ELSE 'AFTER'" & vbCrLf
                                sql &= "END trigger_type" & vbCrLf
                                sql &= "FROM sysobjects sys1" & vbCrLf
                                sql &= "JOIN sysobjects sys2 ON sys1.parent_obj = sys2.id" & vbCrLf
                                sql &= "JOIN syscomments c ON sys1.id = c.id" & vbCrLf
                                ' The trigger's name and whole body are read from db1 through
                                ' conn1, one row per trigger (its first syscomments row), as
                                ' syscomments splits a long body over several rows.
                                sql &= " WHERE sys1.xtype = 'TR' AND c.colid = 1 AND sys1.name=" & oLIB.Strings.ToSave(foundRow.Item("name").ToString())
                                ' All lookups here go to db1 through conn1. The filtered row only
                                ' supplies the trigger name.
                                Dim bsObjArray2 As BindingSource = GetBs(sql, conn1)
                                If bsObjArray2.Count > 0 Then
                                    For Each foundRow2 As DataRowView In bsObjArray2
                                        script = ""
                                        ' trigger_body is the full CREATE TRIGGER text from
                                        ' OBJECT_DEFINITION, run unchanged on conn2.
                                        script = foundRow2.Item("trigger_body").ToString()

                                        If script.Length > 0 Then
                                            WaitWind.Start()
                                            tmr_done = oSQL.DDL.Run(script, conn2, NONQUERY_FAIL)
                                            WaitWind.Stop(Nothing)
                                        End If
                                        ' The entry is appended for each returned row whether or
                                        ' not a body was run, so it reports whatever tmr_done last
                                        ' held.
                                        OperationNo += 1
                                        OperationMsg &= If(OperationMsg.Length > 0, vbCrLf, "") & OperationNo.ToString() & "] Copied Triggers" & If(tmr_done, "(Success)", "(Partly Success)") & ": " & " From " & db1 & " To " & db2
                                    Next

                                End If
                            Next

                            ' Foreign keys come after all tables exist, so both the referencing
                            ' and the referenced table can be found in db2.
                            bsObjFromDb2.Filter = "dj_type = 1"
                            ' The script is reset once here and grows across every absent foreign
                            ' key, then runs as one batch after the loop.
                            script = ""
                            For Each foundRow As DataRowView In bsObjFromDb2
                                sql = "SELECT OBJECT_NAME(ic.referenced_object_id) AS PKUnq_Table," & vbCrLf
                                sql &= "COL_NAME(ic.referenced_object_id,ic.referenced_column_id) AS PKUnq_Column," & vbCrLf
                                sql &= "OBJECT_NAME(i.parent_object_id) AS FK_Table," & vbCrLf
                                sql &= "COL_NAME(ic.parent_object_id,ic.parent_column_id) AS FKColumn,i.* " & vbCrLf
                                sql &= "FROM sys.objects AS ii INNER JOIN sys.foreign_keys AS i ON ii.object_id=i.object_id " & vbCrLf
                                sql &= " INNER JOIN sys.foreign_key_columns AS ic ON ii.object_id=ic.constraint_object_id " & vbCrLf
                                ' Returns one row per column pair of the named key from db1. Each
                                ' row yields its own ADD CONSTRAINT statement.
                                sql &= "WHERE ii.type = 'F' AND ii.name=" & oLIB.Strings.ToSave(foundRow.Item("name").ToString())

                                Dim bsArrayObjTab2 As BindingSource = GetBs(sql, conn1)
                                If bsArrayObjTab2.Count > 0 Then
                                    For Each foundArrayObjTabRow2 As DataRowView In bsArrayObjTab2
                                        ' WITH CHECK makes SQL Server check the rows already in
                                        ' the table against the new key when it is added.
                                        script &= "ALTER TABLE [dbo].[" & foundArrayObjTabRow2.Item("FK_Table").ToString() & "] WITH CHECK " & vbCrLf
                                        script &= "ADD CONSTRAINT [" & foundArrayObjTabRow2.Item("name").ToString() & "] FOREIGN KEY([" & foundArrayObjTabRow2.Item("FKColumn").ToString() & "]) " & vbCrLf
                                        script &= "REFERENCES [dbo].[" & foundArrayObjTabRow2.Item("PKUnq_Table").ToString() & "]([" & foundArrayObjTabRow2.Item("PKUnq_Column").ToString() & "])" & vbCrLf

                                        Dim CscdT As String = ""
                                        Dim CscdD As String = ""

                                        ' getUDExp turns the referential action code and its
                                        ' description into clause text. An empty result adds no ON
                                        ' UPDATE line.
                                        CscdT = getUDExp(CInt(foundArrayObjTabRow2.Item("update_referential_action")), CStr(foundArrayObjTabRow2.Item("update_referential_action_desc")))
                                        CscdT = If(CscdT.Length > 0, "ON UPDATE " & CscdT & vbCrLf, "")
                                        script &= CscdT
                                        ' Same as the update action: an empty result from getUDExp
                                        ' leaves out the ON DELETE line.
                                        CscdD = getUDExp(CInt(foundArrayObjTabRow2.Item("delete_referential_action")), CStr(foundArrayObjTabRow2.Item("delete_referential_action_desc")))
                                        CscdD = If(CscdD.Length > 0, "ON DELETE " & CscdD & vbCrLf, "")
                                        script &= CscdD & vbCrLf

                                        ' CHECK CONSTRAINT leaves the new key enabled for later
                                        ' inserts and updates.
                                        script &= "ALTER TABLE [dbo].[" & foundArrayObjTabRow2.Item("FK_Table").ToString() & "] CHECK " & vbCrLf
                                        script &= "CONSTRAINT [" & foundArrayObjTabRow2.Item("name").ToString() & "] " & vbCrLf & vbCrLf
                                    Next
                                End If
                            Next
                            If script.Length > 0 Then
                                WaitWind.Start()
                                tmr_done = oSQL.DDL.Run(script, conn2, NONQUERY_FAIL)
                                WaitWind.Stop(Nothing)
                                OperationNo += 1
                                ' One entry covers the whole foreign-key batch. A False result is
                                ' reported as "(Partly Success)".
                                OperationMsg &= If(OperationMsg.Length > 0, vbCrLf, "") & OperationNo.ToString() & "] Copied Foreign Keys" & If(tmr_done, "(Success)", "(Partly Success)") & ": " & " From " & db1 & " To " & db2
                            End If

                            bsObjFromDb2.Filter = "dj_type = 7"
                            ' Procedures are read straight from db1's INFORMATION_SCHEMA.ROUTINES
                            ' through conn1. Every procedure in db1 is run against db2, not only
                            ' the rows the filter above selects.
                            sql = "SELECT routine_name, routine_type,ROUTINE_DEFINITION AS body" & vbCrLf
                            sql &= "FROM INFORMATION_SCHEMA.ROUTINES" & vbCrLf
                            sql &= "WHERE routine_type='PROCEDURE'"
                            Dim bsArrayObjTab As BindingSource = GetBs(sql, conn1)
                            script = ""
                            If bsArrayObjTab.Count > 0 Then
                                For Each foundArrayObjTabRow As DataRowView In bsArrayObjTab
                                    script &= foundArrayObjTabRow.Item("body").ToString() & vbCrLf & vbCrLf
                                    Dim StoredProcedureNm As String = ""
                                    StoredProcedureNm = foundArrayObjTabRow.Item("routine_name").ToString()
                                    ' A procedure whose name contains the lowercased text is left
                                    ' out. The name is not lowercased first, so the match is
                                    ' case-sensitive against the name as stored.
                                    If StoredProcedureNm.Contains("USP_FILE_INSER_DELETE".ToLower) Then
                                    Else
                                        Dim Scrpt As String = ""

                                        ' Each procedure body runs as its own batch, so one
                                        ' failure affects only its own log entry, marked "
                                        ' (Fail)".
                                        Scrpt = vbCrLf & foundArrayObjTabRow.Item("body").ToString() & vbCrLf & vbCrLf
                                        If Scrpt.Length > 0 Then
                                            WaitWind.Start()
                                            tmr_done = oSQL.DDL.Run(Scrpt, conn2, NONQUERY_FAIL)
                                            WaitWind.Stop(Nothing)
                                            OperationNo += 1
                                            OperationMsg &= If(OperationMsg.Length > 0, vbCrLf, "") & OperationNo.ToString() & "] Copied StoredProcedure: " & StoredProcedureNm & If(tmr_done, " (Success)", " (Fail)") & ": " & " From " & db1 & " To " & db2
                                        End If
                                    End If
                                Next
                            End If
                        If SystemData.Master.z_user Then
                        End If
                        ' The run has gone through every step; a step that failed is marked in
                        ' OperationMsg.
                        Return True
                    Catch ex As Exception

                    End Try
                End If
                ' Reached only through the Catch. The exception is discarded, and entries already
                ' added to OperationNo and OperationMsg before it stay in place.
                Return False
            End Function


#End Region


        End Class
    End Class
#End Region

End Class

End Namespace
