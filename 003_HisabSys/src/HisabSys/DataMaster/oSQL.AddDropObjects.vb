' Builds SQL Server DDL that copies schema objects from a source database (db1) to a target (db2),
' or drops them from one database. The Script functions in this file read catalog views through
' GetBs on a connection string from ConnStringOfAnyBusiness and join the results into DDL text.
' The Add and Drop functions take that text and run it on the target with Run and NONQUERY_FAIL,
' showing WaitWind around each call. When a script comes back empty, the wrapper skips execution
' and returns False. The single-table Add functions and AddTriggerAll drop the existing objects on
' db2 first when bDropExist is True.
Imports HisabSys.ZENVAREX
Imports HisabSys.oLIB
Namespace HisabSys.DataMaster
Partial Public NotInheritable Class oSQL
    '==============================================
    '=========== oSQL 
    '==============================================

    '========================================
    '========= DDL Commands
    Partial Public NotInheritable Class DDL


        '==============================================
        '=========== MetaData Commands
        '==============================================
        Partial Public NotInheritable Class MetaData


            ''' <summary>
            ''' Lists the views of db1 through GetAsBs.ObjectList with type "V" and reads each
            ''' view's text from INFORMATION_SCHEMA.VIEWS. It returns every non-empty definition,
            ''' each preceded by blank lines, as one string. Nothing is run here, so the caller
            ''' decides where the text is executed.
            ''' </summary>
            Friend Shared Function ScriptAddViewAll(ByVal db1 As String, ByVal db2 As String, Optional ByVal bDropExist As Boolean = True) As String
                Dim bDone As Boolean = False
                Dim sAdds As String = ""
                If bDropExist Then
                End If
                Dim sSQL As String
                Try
                    ' Definitions are read from the source connection only.
                    Dim cnStr As String = ConnStringOfAnyBusiness(db1)
                    Dim bs As BindingSource = GetAsBs.ObjectList(db1, "V")
                    If bs.Count > 0 Then
                        Dim sSri As String = ""
                        bDone = False
                        Dim cnStr2 As String = ConnStringOfAnyBusiness(db2)
                        For Each r As DataRowView In bs
                            sSQL = "SELECT view_definition FROM INFORMATION_SCHEMA.VIEWS AS i " & vbCrLf
                            ' Only TABLE_NAME is filtered, so a view with the same name in another
                            ' schema also returns a row, and its definition is appended as well.
                            sSQL &= "WHERE i.TABLE_NAME=" & ToSave(r.Item("name").ToString())
                            Dim bs2 As BindingSource = GetBs(sSQL, cnStr)

                            ' The separator is added before the definition rows are checked, so a
                            ' view with no usable text still leaves two empty lines in the script.
                            sAdds &= vbCrLf & vbCrLf
                            For Each r2 As DataRowView In bs2
                                sSri = ""
                                sSri = r2.Item("view_definition").ToString
                                ' A NULL view_definition arrives as DBNull, whose ToString is an
                                ' empty string, so such rows add nothing to the script.
                                If sSri.Length > 0 Then
                                    sAdds &= sSri & vbCrLf & vbCrLf
                                End If
                            Next
                        Next
                    End If
                Catch ex As Exception

                End Try
                ' Any exception during a lookup ends the loop inside the Try, and the text built
                ' up to that point is returned as it stands.
                Return sAdds
            End Function
            ''' <summary>
            ''' Collects drop statements for two sets of constraints. The first set is the DEFAULT
            ''' constraints owned by tbl (sysobjects type 'D'). The second set is the foreign keys
            ''' in any table that point at tbl. Both sets are scripted against the dbo schema.
            ''' </summary>
            Friend Shared Function ScriptForeignKeyRefDrop(ByVal db1 As String, ByVal tbl As String) As String
                Dim sDrops As String = ""
                Dim sSQL As String

                sSQL = "SELECT i.* " & vbCrLf
                sSQL &= "FROM dbo.sysobjects AS i " & vbCrLf
                ' The filter matches on parent_obj, so only constraints that tbl owns are picked
                ' up here.
                sSQL &= "WHERE OBJECT_NAME(i.parent_obj)=" & ToSave(tbl) & vbCrLf
                sSQL &= "AND type = 'D'"
                Try
                    Dim cnStr As String = ConnStringOfAnyBusiness(db1)
                    ' Each default constraint row becomes one ALTER TABLE on tbl itself, separated
                    ' from the next statement by a blank line.
                    Dim bs As BindingSource = GetBs(sSQL, cnStr)
                    If bs.Count > 0 Then
                        For Each r As DataRowView In bs
                            sDrops &= "ALTER TABLE [dbo].[" & tbl & "] " & vbCrLf
                            sDrops &= "DROP CONSTRAINT [" & r.Item("name").ToString & "] " & vbCrLf & vbCrLf
                            Continue For
                        Next
                    End If

                    'below script uses skey defined on referencing column
                    sSQL = "SELECT OBJECT_NAME(i.parent_object_id) AS FK_Table,i.* " & vbCrLf
                    sSQL &= "FROM sys.foreign_keys AS i " & vbCrLf
                    sSQL &= "WHERE OBJECT_NAME(i.referenced_object_id)=" & ToSave(tbl)
                    ' Foreign keys are matched by referenced_object_id, so the ALTER targets the
                    ' referencing table. For example, if Orders has a key pointing at Customers,
                    ' passing "Customers" yields ALTER TABLE [dbo].[Orders] DROP CONSTRAINT for
                    ' that key.
                    bs = GetBs(sSQL, cnStr)
                    If bs.Count > 0 Then
                        For Each r As DataRowView In bs
                            sDrops &= "ALTER TABLE [dbo].[" & r.Item("FK_Table").ToString & "] " & vbCrLf
                            sDrops &= "DROP CONSTRAINT [" & r.Item("name").ToString & "] " & vbCrLf & vbCrLf
                            Continue For
                        Next
                    End If
                Catch ex As Exception

                End Try
                ' Returns an empty string when neither query finds a row or the first query
                ' throws. DropForeignKeyRef then runs nothing and returns False.
                Return sDrops
            End Function
            ''' <summary>
            ''' Scripts every foreign key in db1 as an ADD statement followed by a CHECK CONSTRAINT
            ''' statement. The referencing and referenced tables are addressed as dbo-schema
            ''' objects.
            ''' </summary>
            Public Shared Function ScriptForeignKeyAddAll(ByVal db1 As String) As String
                Dim sAdds As String = ""
                Dim sSQL As String
                sSQL = "SELECT OBJECT_NAME(ic.referenced_object_id) AS PKUnq_Table," & vbCrLf
                sSQL &= "COL_NAME(ic.referenced_object_id,ic.referenced_column_id) AS PKUnq_Column," & vbCrLf
                sSQL &= "OBJECT_NAME(i.parent_object_id) AS FK_Table," & vbCrLf
                sSQL &= "COL_NAME(ic.parent_object_id,ic.parent_column_id) AS FKColumn,i.* " & vbCrLf
                ' The join with sys.foreign_key_columns returns one row per column pair of a key.
                ' Each row becomes its own ADD statement that names one column on each side.
                sSQL &= "FROM sys.objects AS ii INNER JOIN sys.foreign_keys AS i ON ii.object_id=i.object_id " & vbCrLf
                sSQL &= " INNER JOIN sys.foreign_key_columns AS ic ON ii.object_id=ic.constraint_object_id " & vbCrLf
                sSQL &= "WHERE ii.type = 'F' "
                Try

                    Dim cnStr As String = ConnStringOfAnyBusiness(db1)

                    Dim bs As BindingSource = GetBs(sSQL, cnStr)
                    If bs.Count > 0 Then
                        For Each r As DataRowView In bs
                            ' WITH CHECK makes the server check the rows already in FK_Table when
                            ' the constraint is created.
                            sAdds &= "ALTER TABLE [dbo].[" & r.Item("FK_Table").ToString & "] WITH CHECK " & vbCrLf
                            sAdds &= "ADD CONSTRAINT [" & r.Item("name").ToString & "] FOREIGN KEY([" & _
                                r.Item("FKColumn").ToString & "]) " & vbCrLf
                            sAdds &= "REFERENCES [dbo].[" & r.Item("PKUnq_Table").ToString & "]([" & _
                                r.Item("PKUnq_Column").ToString & "])" & vbCrLf
                            Dim sOn As String = ""
                            Dim sAct As String = ""
                            ' The numeric action is converted to eUDTyp and the _desc column
                            ' supplies the text. An action equal to NoAction gives an empty
                            ' string, so no ON UPDATE line is written.
                            sOn = getUDExp(r.Item("update_referential_action"), r.Item("update_referential_action_desc"))
                            sOn = IIf(sOn.Length > 0, "ON UPDATE " & sOn & vbCrLf, "")
                            sAdds &= sOn
                            sAct = getUDExp(r.Item("delete_referential_action"), r.Item("delete_referential_action_desc"))
                            ' Works the same way for deletes. If both actions are NoAction, the
                            ' statement ends right after the REFERENCES line.
                            sAct = IIf(sAct.Length > 0, "ON DELETE " & sAct & vbCrLf, "")
                            sAdds &= sAct & vbCrLf
                            ' Follows each ADD with ALTER TABLE ... CHECK CONSTRAINT, which leaves
                            ' the new constraint enabled.
                            sAdds &= "ALTER TABLE [dbo].[" & r.Item("FK_Table").ToString & "] CHECK " & vbCrLf
                            sAdds &= "CONSTRAINT [" & r.Item("name").ToString & "] " & vbCrLf & vbCrLf
                            Continue For
                        Next
                    End If


                Catch ex As Exception

                End Try
                ' The whole set comes back as one string. AddForeignKeyAll runs it in a single
                ' call.
                Return sAdds
            End Function
            ''' <summary>
            ''' Scripts a DROP CONSTRAINT for every foreign key in db1. With bWithDb, each table
            ''' name gets db1 as a database prefix, so the text keeps pointing at db1 whatever
            ''' database the connection that runs it is using.
            ''' </summary>
            Friend Shared Function ScriptForeignKeyDropAll(ByVal db1 As String, Optional ByVal bWithDb As Boolean = True) As String
                Dim sDrops As String = ""
                Dim sSQL As String


                sSQL = "SELECT OBJECT_NAME(i.parent_object_id) AS FK_Table,i.* " & vbCrLf
                sSQL &= "FROM sys.foreign_keys AS i " & vbCrLf
                Try

                    Dim cnStr As String = ConnStringOfAnyBusiness(db1)
                    Dim bs As BindingSource = GetBs(sSQL, cnStr)
                    If bs.Count > 0 Then
                        For Each r As DataRowView In bs
                            If bWithDb Then
                                ' db1 is placed inside the brackets unchanged.
                                sDrops &= "ALTER TABLE [" & db1 & "].[dbo].[" & r.Item("FK_Table").ToString & "] "
                                sDrops &= "DROP CONSTRAINT [" & r.Item("name").ToString & "] " & vbCrLf & vbCrLf
                            Else
                                sDrops &= "ALTER TABLE [dbo].[" & r.Item("FK_Table").ToString & "] "
                                sDrops &= "DROP CONSTRAINT [" & r.Item("name").ToString & "] " & vbCrLf & vbCrLf
                            End If
                            Continue For
                        Next
                    End If
                Catch ex As Exception

                End Try
                ' Dropping all foreign keys removes the references between tables, so tables can
                ' then be dropped or rebuilt in any order.
                Return sDrops
            End Function
            ''' <summary>
            ''' Returns the trimmed action text, or an empty string for NoAction. The callers use
            ''' the empty string to decide whether to write an ON UPDATE or ON DELETE clause.
            ''' </summary>
            Private Shared Function getUDExp(UdTyp As eUDTyp, ByVal desc As String) As String
                Dim sOnX As String = ""
                If UdTyp <> eUDTyp.NoAction Then
                    ' Trim removes any spaces around the description before it is placed after ON
                    ' UPDATE or ON DELETE.
                    sOnX = desc.Trim
                End If
                Return sOnX
            End Function
            ''' <summary>
            ''' Gets the drop script from ScriptPrimaryKeyDrop for db2, with True as the third
            ''' argument, and runs it on db2. An empty script means nothing is run and the result is
            ''' False.
            ''' </summary>
            Friend Shared Function DropPrimaryKey(tblNm As String, db2 As String) As Boolean
                Dim b As Boolean = False
                Dim sSQL As String = ""
                sSQL = ScriptPrimaryKeyDrop(db2, tblNm, True)
                If sSQL.Length > 0 Then
                    Dim cnStr2 As String = ConnStringOfAnyBusiness(db2)
                    WaitWind.Start()
                    b = Run(sSQL, cnStr2, NONQUERY_FAIL)
                    WaitWind.Stop(Nothing)
                End If
                Return b
            End Function
            ''' <summary>
            ''' Same pattern as DropPrimaryKey, using ScriptDefaValueDrop for the default values of
            ''' tblNm in db2.
            ''' </summary>
            Friend Shared Function DropDefaValue(tblNm As String, db2 As String) As Boolean
                Dim b As Boolean = False
                Dim sSQL As String = ""
                sSQL = ScriptDefaValueDrop(db2, tblNm)
                If sSQL.Length > 0 Then
                    Dim cnStr2 As String = ConnStringOfAnyBusiness(db2)
                    WaitWind.Start()
                    b = Run(sSQL, cnStr2, NONQUERY_FAIL)
                    WaitWind.Stop(Nothing)
                End If
                Return b
            End Function
            ''' <summary>
            ''' Same pattern as DropPrimaryKey, using ScriptIndexDrop for the indexes of tblNm in
            ''' db2.
            ''' </summary>
            Friend Shared Function DropIndexes(tblNm As String, db2 As String) As Boolean
                Dim b As Boolean = False
                Dim sSQL As String = ""
                sSQL = ScriptIndexDrop(db2, tblNm)
                If sSQL.Length > 0 Then
                    Dim cnStr2 As String = ConnStringOfAnyBusiness(db2)
                    WaitWind.Start()
                    b = Run(sSQL, cnStr2, NONQUERY_FAIL)
                    WaitWind.Stop(Nothing)
                End If
                Return b
            End Function
            ''' <summary>
            ''' Same pattern as DropPrimaryKey, using ScriptForeignKeyDrop for tblNm in db2.
            ''' </summary>
            Friend Shared Function DropForeignKey(tblNm As String, db2 As String) As Boolean
                Dim b As Boolean = False
                Dim sSQL As String = ""
                sSQL = ScriptForeignKeyDrop(db2, tblNm)
                If sSQL.Length > 0 Then
                    Dim cnStr2 As String = ConnStringOfAnyBusiness(db2)
                    WaitWind.Start()
                    b = Run(sSQL, cnStr2, NONQUERY_FAIL)
                    WaitWind.Stop(Nothing)
                End If
                Return b
            End Function
            ''' <summary>
            ''' Runs the text from ScriptForeignKeyRefDrop on db2. That text drops both tblNm's
            ''' default constraints and the foreign keys of other tables that reference tblNm.
            ''' </summary>
            Friend Shared Function DropForeignKeyRef(tblNm As String, db2 As String) As Boolean
                Dim b As Boolean = False
                Dim sSQL As String = ""
                sSQL = ScriptForeignKeyRefDrop(db2, tblNm)
                If sSQL.Length > 0 Then
                    Dim cnStr2 As String = ConnStringOfAnyBusiness(db2)
                    WaitWind.Start()
                    b = Run(sSQL, cnStr2, NONQUERY_FAIL)
                    WaitWind.Stop(Nothing)
                End If
                Return b
            End Function
            ''' <summary>
            ''' Reads the key definition from db1 and runs it on db2, dropping the target's key
            ''' first when bDropExist is set. The drop result is kept only if the add script is
            ''' empty. For example, a drop that succeeds followed by an empty add script returns
            ''' True, while any non-empty add script returns that Run's result alone.
            ''' </summary>
            Friend Shared Function AddPrimaryKey(tblNm As String, db1 As String, db2 As String, Optional bDropExist As Boolean = True) As Boolean
                Dim bDone As Boolean = False
                If bDropExist Then
                    bDone = DropPrimaryKey(tblNm, db2)
                End If
                Dim sSQL As String = ""
                ' The add script comes from the source database, while the drop above acted on the
                ' target.
                sSQL = ScriptPrimaryKeyAdd(db1, tblNm, True)
                If sSQL.Length > 0 Then
                    bDone = False
                    Dim cnStr2 As String = ConnStringOfAnyBusiness(db2)
                    WaitWind.Start()
                    bDone = Run(sSQL, cnStr2, NONQUERY_FAIL)
                    WaitWind.Stop(Nothing)
                End If
                Return bDone
            End Function
            ''' <summary>
            ''' Copies default values of tblNm from db1 to db2, optionally dropping db2's first. The
            ''' return value follows the same rules as AddPrimaryKey.
            ''' </summary>
            Friend Shared Function AddDefaValue(tblNm As String, db1 As String, db2 As String, Optional bDropExist As Boolean = True) As Boolean
                Dim bDone As Boolean = False
                If bDropExist Then
                    bDone = DropDefaValue(tblNm, db2)
                End If
                Dim sSQL As String = ""
                sSQL = ScriptDefaValueAdd(db1, tblNm)
                If sSQL.Length > 0 Then
                    bDone = False
                    Dim cnStr2 As String = ConnStringOfAnyBusiness(db2)
                    WaitWind.Start()
                    bDone = Run(sSQL, cnStr2, NONQUERY_FAIL)
                    WaitWind.Stop(Nothing)
                End If
                Return bDone
            End Function
            ''' <summary>
            ''' Copies indexes of tblNm from db1 to db2, optionally dropping db2's first. The return
            ''' value follows the same rules as AddPrimaryKey.
            ''' </summary>
            Friend Shared Function AddIndexes(tblNm As String, db1 As String, db2 As String, Optional bDropExist As Boolean = True) As Boolean
                Dim bDone As Boolean = False
                If bDropExist Then
                    bDone = DropIndexes(tblNm, db2)
                End If
                Dim sSQL As String = ""
                sSQL = ScriptIndexAdd(db1, tblNm)
                If sSQL.Length > 0 Then
                    bDone = False
                    Dim cnStr2 As String = ConnStringOfAnyBusiness(db2)
                    WaitWind.Start()
                    bDone = Run(sSQL, cnStr2, NONQUERY_FAIL)
                    WaitWind.Stop(Nothing)
                End If
                Return bDone
            End Function
            ''' <summary>
            ''' Copies the foreign keys of tblNm from db1 to db2 after an optional drop on db2. The
            ''' keys only apply if the referenced tables and their keys already exist in db2.
            ''' </summary>
            Friend Shared Function AddForeignKey(tblNm As String, db1 As String, db2 As String, Optional bDropExist As Boolean = True) As Boolean
                Dim bDone As Boolean = False
                If bDropExist Then
                    bDone = DropForeignKey(tblNm, db2)
                End If
                Dim sSQL As String = ""
                sSQL = ScriptForeignKeyAdd(db1, tblNm)
                If sSQL.Length > 0 Then
                    bDone = False
                    Dim cnStr2 As String = ConnStringOfAnyBusiness(db2)
                    WaitWind.Start()
                    bDone = Run(sSQL, cnStr2, NONQUERY_FAIL)
                    WaitWind.Stop(Nothing)
                End If
                Return bDone
            End Function
            ''' <summary>
            ''' Drops every foreign key in db2 in one call. The default bWithDb of
            ''' ScriptForeignKeyDropAll gives each statement a [db2] prefix.
            ''' </summary>
            Friend Shared Function DropForeignKeyAll(ByVal db2 As String) As Boolean
                Dim bDone As Boolean = False
                Dim sSQL As String = ""

                sSQL = ScriptForeignKeyDropAll(db2)
                If sSQL.Length > 0 Then
                    Dim cnStr2 As String = ConnStringOfAnyBusiness(db2)
                    WaitWind.Start()
                    bDone = Run(sSQL, cnStr2, NONQUERY_FAIL)
                    WaitWind.Stop(Nothing)
                End If

                Return bDone
            End Function
            ''' <summary>
            ''' Runs the full foreign key script of db1 on db2 as one batch. Referenced tables and
            ''' their primary or unique keys must already exist in db2, and an existing key of the
            ''' same name in db2 will make that statement fail.
            ''' </summary>
            Friend Shared Function AddForeignKeyAll(ByVal db1 As String, ByVal db2 As String, Optional ByVal bDropExist As Boolean = True) As Boolean
                Dim bDone As Boolean = False
                If bDropExist Then
                End If
                Dim sSQL As String = ""
                sSQL = ScriptForeignKeyAddAll(db1)
                If sSQL.Length > 0 Then
                    bDone = False
                    Dim cnStr2 As String = ConnStringOfAnyBusiness(db2)
                    WaitWind.Start()
                    bDone = Run(sSQL, cnStr2, NONQUERY_FAIL)
                    WaitWind.Stop(Nothing)
                End If
                Return bDone
            End Function
            ''' <summary>
            ''' Like ScriptAddViewAll, but it also appends empty definitions and adds no separator
            ''' before each view. The result is each definition followed by two line breaks.
            ''' </summary>
            Public Shared Function ScriptViewAddAll(db1 As String) As String
                Dim sScript As String = ""
                Dim sSQL As String
                Try
                    Dim cnStr As String = ConnStringOfAnyBusiness(db1)
                    Dim bs As BindingSource = GetAsBs.ObjectList(db1, "V")
                    If bs.Count > 0 Then
                        For Each r As DataRowView In bs
                            sSQL = "SELECT view_definition FROM INFORMATION_SCHEMA.VIEWS AS i " & vbCrLf
                            sSQL &= "WHERE i.TABLE_NAME=" & ToSave(r.Item("name").ToString())
                            Dim bs2 As BindingSource = GetBs(sSQL, cnStr)
                            For Each r2 As DataRowView In bs2
                                sScript &= r2.Item("view_definition").ToString & vbCrLf & vbCrLf
                            Next
                        Next
                    End If
                Catch ex As Exception

                End Try
                Return sScript
            End Function
            ''' <summary>
            ''' Reads each view definition from db1 and runs it on db2 as its own batch, because
            ''' CREATE VIEW must be the only statement in a batch. Views are created in the order
            ''' ObjectList returns them, so a view that selects from another view needs that view
            ''' created earlier. Only the last Run result is returned.
            ''' </summary>
            Friend Shared Function AddViewAll(ByVal db1 As String, ByVal db2 As String, Optional ByVal bDropExist As Boolean = True) As Boolean
                Dim bDone As Boolean = False
                If bDropExist Then
                End If
                Dim sSQL As String
                Try
                    ' The source connection is used only to read definitions; every create goes to
                    ' cnStr2.
                    Dim cnStr As String = oSQL.ConnStringOfAnyBusiness(db1)
                    Dim bs As BindingSource = GetAsBs.ObjectList(db1, "V")
                    If bs.Count > 0 Then
                        Dim sSri As String = ""
                        bDone = False
                        Dim cnStr2 As String = oSQL.ConnStringOfAnyBusiness(db2)
                        For Each r As DataRowView In bs
                            sSQL = "SELECT view_definition FROM INFORMATION_SCHEMA.VIEWS AS i " & vbCrLf
                            sSQL &= "WHERE i.TABLE_NAME=" & ToSave(r.Item("name").ToString())
                            Dim bs2 As BindingSource = GetBs(sSQL, cnStr)
                            For Each r2 As DataRowView In bs2
                                sSri = ""
                                sSri = r2.Item("view_definition").ToString
                                If sSri.Length > 0 Then
                                    WaitWind.Start()
                                    ' bDone is overwritten on each view, so an earlier failure is
                                    ' hidden by a later success.
                                    bDone = oSQL.DDL.Run(sSri, cnStr2, NONQUERY_FAIL)
                                    WaitWind.Stop(Nothing)
                                End If
                            Next
                        Next
                    End If

                Catch ex As Exception

                End Try

                Return bDone
            End Function
            ''' <summary>
            ''' Drops every view in db1, addressing each one as a dbo-schema object. Each DROP runs
            ''' as a separate call on the same database it was read from. The return value is the
            ''' result of the last drop, or False when there are no views or the query throws.
            ''' </summary>
            Public Shared Function DropViewAll(db1 As String) As Boolean
                Dim bDone As Boolean = False
                ' The schema-qualified name is built in the query, so the loop only prefixes DROP
                ' VIEW.
                Dim sSQL As String = "SELECT name,'[dbo].['+name+']' AS tr " & vbCrLf
                sSQL &= "FROM sys.sysobjects " & vbCrLf
                sSQL &= " WHERE xtype = 'V'"
                Try
                    Dim cnStr As String = ConnStringOfAnyBusiness(db1)
                    Dim bs As BindingSource = GetBs(sSQL, cnStr)
                    If bs.Count > 0 Then
                        For Each r As DataRowView In bs
                            Dim sSri As String = ""
                            sSri = "DROP VIEW " & r.Item("tr").ToString
                            If sSri.Length > 0 Then
                                bDone = False
                                WaitWind.Start()
                                bDone = oSQL.DDL.Run(sSri, cnStr, NONQUERY_FAIL)
                                WaitWind.Stop(Nothing)
                            End If
                        Next
                    End If
                Catch ex As Exception

                End Try
                Return bDone
            End Function
            ''' <summary>
            ''' Returns the trigger bodies (OBJECT_DEFINITION, one row per trigger: the first of its
            ''' syscomments rows) joined by blank lines. The enabled, event and type columns are
            ''' selected but not used in the script.
            ''' </summary>
            Friend Shared Function ScriptTriggerAddAll(db1 As String) As String
                Dim sScript As String = ""
                Dim sSQL As String
                sSQL = "SELECT sys1.name trigger_name," & vbCrLf
                sSQL &= "sys2.name table_name,OBJECT_DEFINITION(sys1.id) trigger_body,c.encrypted is_encripted," & vbCrLf
                sSQL &= "CASE" & vbCrLf
                sSQL &= "WHEN OBJECTPROPERTY(sys1.id, 'ExecIsTriggerDisabled') = 1" & vbCrLf
                sSQL &= "THEN 0 ELSE 1" & vbCrLf
                sSQL &= "END trigger_enabled," & vbCrLf
                sSQL &= "CASE" & vbCrLf
                sSQL &= "WHEN OBJECTPROPERTY(sys1.id, 'ExecIsInsertTrigger') = 1 THEN 'INSERT'" & vbCrLf
                sSQL &= "WHEN OBJECTPROPERTY(sys1.id, 'ExecIsUpdateTrigger') = 1 THEN 'UPDATE'" & vbCrLf
                sSQL &= "WHEN OBJECTPROPERTY(sys1.id, 'ExecIsDeleteTrigger') = 1 THEN 'DELETE'" & vbCrLf
                sSQL &= "END trigger_event," & vbCrLf
                sSQL &= "CASE WHEN OBJECTPROPERTY(sys1.id, 'ExecIsInsteadOfTrigger') = 1" & vbCrLf
                sSQL &= "THEN 'INSTEAD OF' ELSE 'AFTER'" & vbCrLf
                sSQL &= "END trigger_type" & vbCrLf
                sSQL &= "FROM sysobjects sys1" & vbCrLf
                sSQL &= "JOIN sysobjects sys2 ON sys1.parent_obj = sys2.id" & vbCrLf
                sSQL &= "JOIN syscomments c ON sys1.id = c.id" & vbCrLf
                ' OBJECT_DEFINITION gives NULL for encrypted triggers, which comes through as an
                ' empty string in the script.
                sSQL &= " WHERE sys1.xtype = 'TR' AND c.colid = 1"
                Try
                    Dim cnStr As String = ConnStringOfAnyBusiness(db1)
                    Dim bs As BindingSource = GetBs(sSQL, cnStr)
                    If bs.Count > 0 Then
                        For Each r As DataRowView In bs
                            sScript &= r.Item("trigger_body").ToString & vbCrLf & vbCrLf
                        Next
                    End If
                Catch ex As Exception

                End Try
                Return sScript
            End Function
            ''' <summary>
            ''' Removes all triggers from db2 when bDropExist is set, ignoring that result, then
            ''' recreates db1's triggers on db2 one by one. Each trigger runs as a separate batch,
            ''' since CREATE TRIGGER must start its batch. The tables the triggers are defined on
            ''' must already exist in db2. It uses the same query text as ScriptTriggerAddAll.
            ''' </summary>
            Friend Shared Function AddTriggerAll(ByVal db1 As String, ByVal db2 As String, Optional ByVal bDropExist As Boolean = True) As Boolean
                Dim bDone As Boolean = False
                If bDropExist Then
                    DropTriggerAll(db2)
                End If
                Dim sSQL As String
                sSQL = "SELECT sys1.name trigger_name," & vbCrLf
                sSQL &= "sys2.name table_name,OBJECT_DEFINITION(sys1.id) trigger_body,c.encrypted is_encripted," & vbCrLf
                sSQL &= "CASE" & vbCrLf
                sSQL &= "WHEN OBJECTPROPERTY(sys1.id, 'ExecIsTriggerDisabled') = 1" & vbCrLf
                sSQL &= "THEN 0 ELSE 1" & vbCrLf
                sSQL &= "END trigger_enabled," & vbCrLf
                sSQL &= "CASE" & vbCrLf
                sSQL &= "WHEN OBJECTPROPERTY(sys1.id, 'ExecIsInsertTrigger') = 1 THEN 'INSERT'" & vbCrLf
                sSQL &= "WHEN OBJECTPROPERTY(sys1.id, 'ExecIsUpdateTrigger') = 1 THEN 'UPDATE'" & vbCrLf
                sSQL &= "WHEN OBJECTPROPERTY(sys1.id, 'ExecIsDeleteTrigger') = 1 THEN 'DELETE'" & vbCrLf
                sSQL &= "END trigger_event," & vbCrLf
                sSQL &= "CASE WHEN OBJECTPROPERTY(sys1.id, 'ExecIsInsteadOfTrigger') = 1" & vbCrLf
                sSQL &= "THEN 'INSTEAD OF' ELSE 'AFTER'" & vbCrLf
                sSQL &= "END trigger_type" & vbCrLf
                sSQL &= "FROM sysobjects sys1" & vbCrLf
                sSQL &= "JOIN sysobjects sys2 ON sys1.parent_obj = sys2.id" & vbCrLf
                sSQL &= "JOIN syscomments c ON sys1.id = c.id" & vbCrLf
                sSQL &= " WHERE sys1.xtype = 'TR' AND c.colid = 1"
                Try
                    Dim cnStr As String = ConnStringOfAnyBusiness(db1)
                    Dim bs As BindingSource = GetBs(sSQL, cnStr)
                    If bs.Count > 0 Then
                        For Each r As DataRowView In bs
                            Dim sSri As String = ""
                            sSri = r.Item("trigger_body").ToString
                            ' Empty bodies, such as those of encrypted triggers, are skipped
                            ' rather than sent to the server.
                            If sSri.Length > 0 Then
                                bDone = False
                                Dim cnStr2 As String = ConnStringOfAnyBusiness(db2)
                                WaitWind.Start()
                                ' Only the last trigger's Run result survives to the return value.
                                bDone = Run(sSri, cnStr2, NONQUERY_FAIL)
                                WaitWind.Stop(Nothing)
                            End If
                        Next
                    End If
                Catch ex As Exception

                End Try
                Return bDone
            End Function
            ''' <summary>
            ''' Drops every trigger in db1, each as a separate DROP TRIGGER addressed under dbo. It
            ''' returns the result of the last drop.
            ''' </summary>
            Public Shared Function DropTriggerAll(db1 As String) As Boolean
                Dim bDone As Boolean = False
                Dim sSQL As String = "SELECT name,'[dbo].['+name+']' AS tr " & vbCrLf
                sSQL &= "FROM sys.sysobjects " & vbCrLf
                sSQL &= " WHERE xtype = 'TR'"
                Try
                    Dim cnStr As String = ConnStringOfAnyBusiness(db1)
                    Dim bs As BindingSource = GetBs(sSQL, cnStr)
                    If bs.Count > 0 Then
                        For Each r As DataRowView In bs
                            Dim sSri As String = ""
                            sSri = "DROP TRIGGER " & r.Item("tr").ToString
                            If sSri.Length > 0 Then
                                bDone = False
                                WaitWind.Start()
                                bDone = oSQL.DDL.Run(sSri, cnStr, NONQUERY_FAIL)
                                WaitWind.Stop(Nothing)
                            End If
                        Next
                    End If
                Catch ex As Exception

                End Try
                Return bDone
            End Function
            ''' <summary>
            ''' Returns DROP TRIGGER statements for every trigger in db1 without running them. With
            ''' bWithDb, each name is prefixed by the database so the text targets db1 wherever it
            ''' is run.
            ''' </summary>
            Public Shared Function ScriptDropTriggerAll(db1 As String, Optional ByVal bWithDb As Boolean = True) As String
                Dim bDone As Boolean = False
                Dim sAll As String = ""
                Dim sSQL As String
                If bWithDb Then
                    ' db1 sits inside brackets within a SQL string literal, so "]" is doubled for
                    ' the identifier and "'" is doubled for the literal. For example, db1 "A]B"
                    ' yields names like [A]]B].[dbo].[trg].
                    sSQL = "SELECT name,'[" & Replace(Replace(db1, "]", "]]"), "'", "''") & "].[dbo].['+name+']' AS tr " & vbCrLf
                    sSQL &= "FROM sys.sysobjects " & vbCrLf
                    sSQL &= " WHERE xtype = 'TR'"
                Else
                    sSQL = "SELECT name,'[dbo].['+name+']' AS tr " & vbCrLf
                    sSQL &= "FROM sys.sysobjects " & vbCrLf
                    sSQL &= " WHERE xtype = 'TR'"
                End If

                Try
                    Dim cnStr As String = ConnStringOfAnyBusiness(db1)
                    Dim bs As BindingSource = GetBs(sSQL, cnStr)
                    If bs.Count > 0 Then
                        For Each r As DataRowView In bs
                            ' Statements are separated by blank lines, and an empty string means
                            ' no triggers were found or the query failed.
                            sAll &= "DROP TRIGGER " & r.Item("tr").ToString & vbCrLf & vbCrLf
                        Next
                    End If
                Catch ex As Exception

                End Try
                Return sAll
            End Function
        End Class


    End Class


End Class
End Namespace
