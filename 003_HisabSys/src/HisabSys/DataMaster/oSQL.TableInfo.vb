' Builds SQL Server DDL text for an existing table by reading the catalog views of the database
' named db1, and copies a table between two databases. Each script method composes a catalog
' query, runs it through GetBs and GetTable, and walks the rows as DataRowView to concatenate
' statements. A failed query yields an empty string rather than an exception. Tables are matched
' by OBJECT_NAME alone, with the name passed through oLIB.Strings.ToSave, and emitted statements
' target [dbo]. The copy script chains the primary key, index and default scripts after a SELECT
' INTO, and FieldList and PrimaryKeyFieldName return column names for callers.
Imports System.Data.SqlClient
Imports System.Data.SqlDBType
Imports System.Math
Imports System.Data.Common
Imports HisabSys.oLIB.Forms.clsMsgCls
Imports HisabSys.oLIB
Imports HisabSys.DataMaster.oSQL.oDbEngine.oSqlServer
Imports HisabSys.DataMaster.oSQL.oDbEngine.oSqlMsAccess
Imports HisabSys.oSys
Imports HisabSys.oApp
Imports HisabSys.DataMaster.Initialization.Databases

Namespace HisabSys.DataMaster
    Partial Public NotInheritable Class oSQL
#Region "DDL"
        Partial Public NotInheritable Class DDL
            Partial Public NotInheritable Class MetaData
#Region "Table Info"
                ''' <summary>
                ''' Returns the schema table from GetSchemaTable for db1 and tbl wrapped in a new
                ''' BindingSource, so a grid can bind to it directly.
                ''' </summary>
                Public Shared Function GetSchemaBs(ByVal db1 As String, ByVal tbl As String) As BindingSource

                    Dim dt As DataTable = GetSchemaTable(db1, tbl)
                    Dim bs As New BindingSource
                    bs.DataSource = dt
                    Return bs

                End Function
                ''' <summary>
                ''' Looks up the table's primary key in sys.indexes: with getIndexName it returns
                ''' the key index's name, otherwise the key column's name found through
                ''' sys.index_columns. The value comes from oSQL.Run.GetValue on db1's connection
                ''' string; any exception is swallowed and the result stays "", which callers should
                ''' read as no key found.
                ''' </summary>
                Public Shared Function PrimaryKeyFieldName(ByVal db1 As String, ByVal tbl As String, Optional ByVal getIndexName As Boolean = False) As String

                    Dim strPrimaryKeyFieldName As String = ""

                    Try
                        Dim sql As String
                        If getIndexName Then
                            sql = "SELECT i.name FROM sys.indexes AS i" & vbCrLf
                        Else
                            sql = "SELECT COL_NAME(ic.OBJECT_ID,ic.column_id) AS ColumnName " & vbCrLf
                            sql &= "FROM sys.indexes AS i INNER JOIN " & vbCrLf
                            sql &= "sys.index_columns AS ic ON  i.OBJECT_ID = ic.OBJECT_ID AND i.index_id = ic.index_id" & vbCrLf
                        End If
                        ' is_primary_key = 1 limits rows to the primary key index, of which a
                        ' table has at most one; the table is matched by name only, with no schema
                        ' checked.
                        sql &= "WHERE OBJECT_NAME(i.object_id)=" & oLIB.Strings.ToSave(tbl) & " AND i.is_primary_key = 1"

                        Dim scon As String = ConnStringOfAnyBusiness(db1)
                        strPrimaryKeyFieldName = oSQL.Run.GetValue(sql, scon)
                    Catch ex As Exception
                    Finally
                    End Try

                    Return strPrimaryKeyFieldName

                End Function
                ''' <summary>
                ''' Rebuilds tbl's primary key constraint as script text, reading one row per key
                ''' column. With bAlterTableScript it is a standalone ALTER TABLE ... ADD
                ''' CONSTRAINT; otherwise it is a fragment starting with a comma, meant to be
                ''' appended after the last column inside a CREATE TABLE body. Returns "" when the
                ''' table has no primary key or the query fails.
                ''' </summary>
                Friend Shared Function ScriptPrimaryKeyAdd(ByVal db1 As String, ByVal tbl As String, Optional ByVal bAlterTableScript As Boolean = True) As String

                    Dim addScript As String = ""
                    Dim sql As String

                    sql = "SELECT COL_NAME(ic.OBJECT_ID,ic.column_id) AS ColumnName,i.* " & vbCrLf
                    sql &= "FROM sys.indexes AS i INNER JOIN " & vbCrLf
                    sql &= "sys.index_columns AS ic ON i.OBJECT_ID = ic.OBJECT_ID AND i.index_id = ic.index_id" & vbCrLf
                    ' i.name IS NOT NULL drops the unnamed heap row; together with is_primary_key
                    ' = 1 only the key index remains.
                    sql &= "WHERE OBJECT_NAME(i.object_id)=" & oLIB.Strings.ToSave(tbl) & " AND i.name IS NOT NULL AND i.is_primary_key = 1"

                    Try

                        Dim scon As String = ConnStringOfAnyBusiness(db1)
                        Dim bs As BindingSource = GetBs(sql, scon)
                        If bs.Count > 0 Then
                            ' A key of several columns gives one row per column; each row adds its
                            ' column to the list, so the last row's script names them all.
                            Dim flds As String = ""
                            For Each drv As DataRowView In bs
                                ' Example: key PK_T, CLUSTERED, on A then B. Row one makes flds "
                                ' A ASC ", row two adds a comma, a line break and "  B ASC ", and
                                ' the second pass writes PRIMARY KEY CLUSTERED with both columns.
                                ' Every column is written ASC and names are not bracketed.
                                flds &= If(flds.Length > 0, "," & vbCrLf, "") & "  " & drv("ColumnName").ToString & " ASC "
                                If bAlterTableScript Then
                                    addScript = "ALTER TABLE [dbo].[" & tbl & "] " & vbCrLf
                                    ' type_desc supplies CLUSTERED or NONCLUSTERED straight from
                                    ' sys.indexes, so the rebuilt key keeps its storage kind.
                                    addScript &= "ADD CONSTRAINT [" & drv("name").ToString() & "] PRIMARY KEY " & drv("type_desc").ToString() & vbCrLf & "("
                                    addScript &= flds & vbCrLf & ") ON [PRIMARY] "
                                Else
                                    ' The leading comma and line break let the caller append this
                                    ' after the last column definition; this form writes no ALTER
                                    ' TABLE and no table name.
                                    addScript = "," & vbCrLf
                                    addScript &= "CONSTRAINT [" & drv("name").ToString() & "] PRIMARY KEY " & drv("type_desc").ToString() & vbCrLf & "("
                                    addScript &= flds & vbCrLf & ") ON [PRIMARY] "
                                End If
                            Next drv
                        End If
                    Catch ex As Exception
                    Finally
                    End Try

                    Return addScript

                End Function
                ''' <summary>
                ''' Reports whether sys.objects holds an object named objNm whose parent object is
                ''' tbl, such as a constraint, default or trigger attached to it. A table has no
                ''' parent object, so passing the table's own name as objNm does not match. Any
                ''' failure while connecting or querying returns False.
                ''' </summary>
                Public Shared Function IsExistObj(ByVal db1 As String, ByVal tbl As String, ByVal objNm As String) As Boolean

                    Dim isExist As Boolean = False
                    Dim sql As String

                    sql = "SELECT OBJECT_NAME(o.parent_object_id) AS TableName,o.name,o.type FROM sys.objects o" & vbCrLf
                    sql &= "WHERE OBJECT_NAME(o.parent_object_id)=" & oLIB.Strings.ToSave(tbl) & vbCrLf
                    sql &= "AND name=" & oLIB.Strings.ToSave(objNm)

                    Try
                        Dim scon As String = ConnStringOfAnyBusiness(db1)
                        Dim bs As BindingSource = GetBs(sql, scon)
                        isExist = (bs.Count > 0)
                    Catch ex As Exception

                    Finally
                    End Try

                    Return isExist

                End Function
                ''' <summary>
                ''' Builds an ALTER TABLE ... DROP CONSTRAINT for the table's primary key. bWithDb
                ''' prefixes [db1] so the statement works from any current database; without it the
                ''' text targets [dbo].[tbl] in whatever database is current. The loop overwrites
                ''' dropScript, so only the last matched row's name survives; returns "" when there
                ''' is no key.
                ''' </summary>
                Friend Shared Function ScriptPrimaryKeyDrop(ByVal db1 As String, ByVal tbl As String, Optional ByVal bWithDb As Boolean = True) As String

                    Dim dropScript As String = ""
                    Dim sql As String

                    sql = "SELECT i.* " & vbCrLf
                    sql &= "FROM sys.indexes AS i " & vbCrLf
                    sql &= "WHERE OBJECT_NAME(i.object_id)=" & oLIB.Strings.ToSave(tbl) & " AND i.name IS NOT NULL AND i.is_primary_key = 1"

                    Try

                        Dim scon As String = ConnStringOfAnyBusiness(db1)
                        Dim bs As BindingSource = GetBs(sql, scon)
                        If bs.Count > 0 Then
                            For Each drv As DataRowView In bs
                                If bWithDb Then
                                    dropScript = "ALTER TABLE [" & db1 & "].[dbo].[" & tbl & "] "
                                    dropScript &= "DROP CONSTRAINT [" & drv("name").ToString() & "] "
                                Else
                                    dropScript = "ALTER TABLE [dbo].[" & tbl & "] "
                                    dropScript &= "DROP CONSTRAINT [" & drv("name").ToString() & "] "
                                End If
                            Next drv
                        End If
                    Catch ex As Exception
                    Finally
                    End Try

                    Return dropScript

                End Function
                ''' <summary>
                ''' Scripts a CREATE INDEX for every named index that is not the primary key,
                ''' reading one row per index column and grouping rows by index_id. cmd, flds and
                ''' stU hold the header, column list and closing of the index being built. They are
                ''' flushed into addScript whenever index_id changes and once more after the loop.
                ''' Rows of one index must arrive next to each other for this to give one statement
                ''' per index.
                ''' </summary>
                Friend Shared Function ScriptIndexAdd(ByVal db1 As String, ByVal tbl As String) As String

                    Dim addScript As String = ""
                    Dim sql As String

                    sql = "SELECT COL_NAME(ic.OBJECT_ID,ic.column_id) AS ColumnName,ic.is_descending_key,i.* " & vbCrLf
                    sql &= "FROM sys.indexes AS i INNER JOIN " & vbCrLf
                    sql &= "sys.index_columns AS ic ON i.OBJECT_ID = ic.OBJECT_ID AND i.index_id = ic.index_id" & vbCrLf
                    sql &= "WHERE OBJECT_NAME(i.object_id)=" & oLIB.Strings.ToSave(tbl) & " AND i.name IS NOT NULL AND i.is_primary_key = 0"

                    Try

                        Dim scon As String = ConnStringOfAnyBusiness(db1)
                        Dim bs As BindingSource = GetBs(sql, scon)
                        If bs.Count > 0 Then
                            Dim cmd As String = ""
                            Dim flds As String = ""
                            Dim stU As String = ""
                            ' -1 never equals a real index_id, so the first row always opens a new
                            ' index; the flush at that moment appends three empty strings.
                            Dim idxNm As Integer = -1
                            For Each drv As DataRowView In bs
                                If idxNm <> drv("index_id") Then
                                    'Index Name Changed
                                    addScript &= cmd & flds & stU
                                    ' is_unique of 0 gives a plain index, otherwise UNIQUE;
                                    ' type_desc adds CLUSTERED or NONCLUSTERED. Each statement
                                    ' closes with ON [PRIMARY] and a blank line from stU.
                                    cmd = "CREATE " & IIf(drv("is_unique") = 0, " ", " UNIQUE ") & drv("type_desc").ToString() & " INDEX [" & drv("name").ToString() & "] ON [dbo].[" & tbl & "] " & vbCrLf & "("
                                    flds = vbCrLf & Space(10) & "[" & drv("ColumnName").ToString() & "] " & IIf(drv("is_descending_key") = 0, " ASC ", " DESC ")
                                    stU = vbCrLf & ") ON [PRIMARY] " & vbCrLf & vbCrLf
                                Else
                                    flds &= "," & vbCrLf & Space(10) & "[" & drv("ColumnName").ToString() & "] " & IIf(drv("is_descending_key") = 0, " ASC ", " DESC ")
                                End If
                                ' Remembers the current index so the next row can tell whether it
                                ' continues this column list.
                                idxNm = drv("index_id")
                            Next drv
                            ' Flushes the index still being built, since inside the loop a flush
                            ' only happens when a new index_id appears.
                            addScript &= cmd & flds & stU
                        End If
                    Catch ex As Exception
                    Finally
                    End Try

                    Return addScript

                End Function
                ''' <summary>
                ''' Produces one DROP INDEX per named non-primary-key index on tbl, each followed by
                ''' a blank line; "" means none was found or the query failed.
                ''' </summary>
                Friend Shared Function ScriptIndexDrop(ByVal db1 As String, ByVal tbl As String) As String

                    Dim dropScript As String = ""
                    Dim sql As String

                    sql = "SELECT i.* " & vbCrLf
                    sql &= "FROM sys.indexes AS i " & vbCrLf
                    sql &= "WHERE OBJECT_NAME(i.object_id)=" & oLIB.Strings.ToSave(tbl) & " AND i.name IS NOT NULL AND i.is_primary_key = 0"

                    Try

                        Dim scon As String = ConnStringOfAnyBusiness(db1)
                        Dim bs As BindingSource = GetBs(sql, scon)
                        If bs.Count > 0 Then
                            For Each drv As DataRowView In bs
                                dropScript &= "DROP INDEX [" & drv("name").ToString() & "] ON [dbo].[" & tbl & "] " & vbCrLf & vbCrLf
                            Next drv
                        End If
                    Catch ex As Exception
                    Finally
                    End Try

                    Return dropScript

                End Function
                ''' <summary>
                ''' Runs a query through openQuery with NONQUERY_FAIL and returns its table. On an
                ''' exception it shows a critical message box and returns the empty DataTable
                ''' created up front. Callers then see zero rows and produce an empty script instead
                ''' of failing.
                ''' </summary>
                Private Shared Function GetTable(ByVal sql As String, ByVal connString As String) As DataTable

                    Dim dt As New DataTable
                    Try
                        dt = openQuery(sql, connString, Nothing, NONQUERY_FAIL)
                    Catch ex As Exception
                        MsgBox("SORRY!" & vbCr & ex.Message & Space(25), MsgBoxStyle.Critical, "DataMaster.oSQL.MetaInfo")
                    Finally

                    End Try

                    Return dt

                End Function

                ''' <summary>
                ''' Wraps GetTable's result in a BindingSource, so the script methods can test Count
                ''' and enumerate rows as DataRowView.
                ''' </summary>
                Private Shared Function GetBs(ByVal sql As String, ByVal connString As String) As BindingSource
                    Dim dt As DataTable = GetTable(sql, connString)
                    Dim bs As New BindingSource
                    bs.DataSource = dt
                    Return bs
                End Function
                ''' <summary>
                ''' Scripts one ALTER TABLE ... ADD CONSTRAINT ... DEFAULT ... FOR per default
                ''' constraint on tbl, getting the column name with COL_NAME on parent_column_id.
                ''' Example: default DF_T_Qty with definition ((0)) on column Qty yields ADD
                ''' CONSTRAINT [DF_T_Qty] DEFAULT ((0)) FOR [Qty]. definition is copied as stored,
                ''' parentheses included.
                ''' </summary>
                Friend Shared Function ScriptDefaValueAdd(ByVal db1 As String, ByVal tbl As String) As String

                    Dim addScript As String = ""
                    Dim sql As String

                    sql = "SELECT COL_NAME(i.parent_object_id,i.parent_column_id) AS ColumnName,i.* " & vbCrLf
                    sql &= "FROM sys.default_constraints AS i " & vbCrLf
                    sql &= "WHERE OBJECT_NAME(i.parent_object_id)=" & oLIB.Strings.ToSave(tbl) & " AND i.name IS NOT NULL AND i.type='D'"

                    Try

                        Dim scon As String = ConnStringOfAnyBusiness(db1)
                        Dim bs As BindingSource = GetBs(sql, scon)
                        If bs.Count > 0 Then
                            For Each drv As DataRowView In bs
                                addScript &= "ALTER TABLE [dbo].[" & tbl & "] " & vbCrLf
                                addScript &= "ADD CONSTRAINT [" & drv("name").ToString() & "] DEFAULT " & drv("definition").ToString()
                                addScript &= " FOR [" & drv("ColumnName").ToString() & "] " & vbCrLf & vbCrLf
                            Next drv
                        End If
                    Catch ex As Exception
                    Finally
                    End Try

                    Return addScript

                End Function
                ''' <summary>
                ''' Scripts one DROP CONSTRAINT per default constraint on tbl, the counterpart of
                ''' ScriptDefaValueAdd; returns "" when there are none.
                ''' </summary>
                Friend Shared Function ScriptDefaValueDrop(ByVal db1 As String, ByVal tbl As String) As String

                    Dim dropScript As String = ""
                    Dim sql As String

                    sql = "SELECT i.* " & vbCrLf
                    sql &= "FROM sys.default_constraints AS i " & vbCrLf
                    sql &= "WHERE OBJECT_NAME(i.parent_object_id)=" & oLIB.Strings.ToSave(tbl) & " AND i.name IS NOT NULL AND i.type='D'"

                    Try
                        Dim scon As String = ConnStringOfAnyBusiness(db1)
                        Dim bs As BindingSource = GetBs(sql, scon)
                        If bs.Count > 0 Then
                            For Each drv As DataRowView In bs
                                dropScript &= "ALTER TABLE [dbo].[" & tbl & "] " & vbCrLf
                                dropScript &= "DROP CONSTRAINT [" & drv("name").ToString() & "] " & vbCrLf & vbCrLf
                            Next drv
                        End If
                    Catch ex As Exception

                    Finally
                    End Try

                    Return dropScript

                End Function
                ''' <summary>
                ''' Scripts foreign keys declared on tbl, joining sys.foreign_keys to
                ''' sys.foreign_key_columns for one row per key column. Each row emits an ADD
                ''' CONSTRAINT statement and then a CHECK CONSTRAINT statement. WITH CHECK makes the
                ''' server validate existing rows as the constraint is added, and the second ALTER
                ''' TABLE leaves the constraint enabled.
                ''' </summary>
                Friend Shared Function ScriptForeignKeyAdd(ByVal db1 As String, ByVal tbl As String) As String

                    Dim addScript As String = ""
                    Dim sql As String

                    sql = "SELECT OBJECT_NAME(ic.referenced_object_id) AS PKUnq_Table," & vbCrLf
                    sql &= "COL_NAME(ic.referenced_object_id,ic.referenced_column_id) AS PKUnq_Column," & vbCrLf
                    sql &= "OBJECT_NAME(i.parent_object_id) AS FK_Table," & vbCrLf
                    sql &= "COL_NAME(ic.parent_object_id,ic.parent_column_id) AS FKColumn,i.* " & vbCrLf
                    sql &= "FROM sys.objects AS ii INNER JOIN sys.foreign_keys AS i ON ii.object_id=i.object_id " & vbCrLf
                    sql &= " INNER JOIN sys.foreign_key_columns AS ic ON ii.object_id=ic.constraint_object_id " & vbCrLf
                    sql &= "WHERE ii.type = 'F' "
                    sql &= "AND OBJECT_NAME(i.parent_object_id)=" & oLIB.Strings.ToSave(tbl)

                    Try

                        Dim scon As String = ConnStringOfAnyBusiness(db1)
                        Dim bs As BindingSource = GetBs(sql, scon)
                        If bs.Count > 0 Then
                            For Each drv As DataRowView In bs
                                addScript &= "ALTER TABLE [dbo].[" & tbl & "] WITH CHECK " & vbCrLf
                                addScript &= "ADD CONSTRAINT [" & drv("name").ToString() & "] FOREIGN KEY([" & drv("FKColumn").ToString() & "]) " & vbCrLf
                                addScript &= "REFERENCES [dbo].[" & drv("PKUnq_Table").ToString() & "] " & vbCrLf
                                Dim txtUD3DeleteTrig As String = ""
                                Dim txtUD4DeleteTrig As String = ""
                                ' update_referential_action is cast to eUDTyp and passed to
                                ' getUDExp with its description. An empty result leaves the ON
                                ' UPDATE clause out entirely; a non-empty one becomes ON UPDATE
                                ' plus that text on its own line.
                                txtUD3DeleteTrig = getUDExp(CType(drv("update_referential_action"), oSQL.DDL.MetaData.eUDTyp), drv("update_referential_action_desc"))
                                txtUD3DeleteTrig = IIf(txtUD3DeleteTrig.Length > 0, "ON UPDATE " & txtUD3DeleteTrig & vbCrLf, "")
                                addScript &= txtUD3DeleteTrig
                                ' The delete action is handled the same way, giving an optional ON
                                ' DELETE line; the extra line break after it separates the ADD
                                ' statement from the CHECK statement.
                                txtUD4DeleteTrig = getUDExp(CType(drv("delete_referential_action"), oSQL.DDL.MetaData.eUDTyp), drv("delete_referential_action_desc"))
                                txtUD4DeleteTrig = IIf(txtUD4DeleteTrig.Length > 0, "ON DELETE " & txtUD4DeleteTrig & vbCrLf, "")
                                addScript &= txtUD4DeleteTrig & vbCrLf
                                addScript &= "ALTER TABLE [dbo].[" & tbl & "] CHECK " & vbCrLf
                                addScript &= "CONSTRAINT [" & drv("name").ToString() & "] " & vbCrLf & vbCrLf
                            Next drv
                        End If
                    Catch ex As Exception
                    Finally
                    End Try

                    Return addScript

                End Function
                ''' <summary>
                ''' Scripts a DROP CONSTRAINT for every foreign key whose parent table is tbl; keys
                ''' in other tables that reference tbl are not included.
                ''' </summary>
                Friend Shared Function ScriptForeignKeyDrop(ByVal db1 As String, ByVal tbl As String) As String

                    Dim dropScript As String = ""
                    Dim sql As String

                    sql = "SELECT i.* " & vbCrLf
                    sql &= "FROM sys.foreign_keys AS i " & vbCrLf
                    sql &= "WHERE OBJECT_NAME(i.parent_object_id)=" & oLIB.Strings.ToSave(tbl)

                    Try
                        Dim scon As String = ConnStringOfAnyBusiness(db1)
                        Dim bs As BindingSource = GetBs(sql, scon)
                        If bs.Count > 0 Then
                            For Each drv As DataRowView In bs
                                dropScript &= "ALTER TABLE [dbo].[" & tbl & "] " & vbCrLf
                                dropScript &= "DROP CONSTRAINT [" & drv("name").ToString() & "] " & vbCrLf & vbCrLf
                            Next drv
                        End If
                    Catch ex As Exception
                    Finally
                    End Try

                    Return dropScript

                End Function
                ''' <summary>
                ''' Returns a script that copies tblNm from db1 into db2 with SELECT INTO, then
                ''' re-creates db1's primary key, indexes and defaults on the copy. SELECT INTO
                ''' creates the target with columns and data only, which is why the constraint
                ''' scripts follow. With bChkExist and the table already present in db2, the result
                ''' is "".
                ''' </summary>
                Public Shared Function ScriptCopyTableFromDb1ToDb2(ByVal tblNm As String, ByVal db1 As String, ByVal db2 As String, Optional bChkExist As Boolean = True) As String
                    Dim isCopied As Boolean = False
                    Dim script As String = ""
                    Dim IsTableExistsInDb As Boolean = False
                    If bChkExist Then
                        IsTableExistsInDb = IsTableExist5(tblNm, ConnStringOfAnyBusiness(db2))
                    End If
                    Dim scriptMsg As String = ""

                    If Not IsTableExistsInDb Then
                        Dim scnStr As String = MasterConnString
                        Dim copyTableScript As String = ""
                        ' Both table names are qualified with database and dbo, so this statement
                        ' runs from any current database.
                        copyTableScript &= "SELECT * INTO [" & db2 & "].dbo.[" & tblNm & "] "
                        copyTableScript &= "FROM [" & db1 & "].dbo.[" & tblNm & "] "
                        script &= copyTableScript & vbCrLf & vbCrLf
                        Dim primaryKeyScript As String = ""
                        Dim indexScript As String = ""
                        Dim defaultScript As String = ""
                        ' These scripts name only [dbo].[table], so the combined script must run
                        ' with db2 current for them to act on the copy rather than on db1's table.
                        ' They come after the SELECT INTO because the table must exist first.
                        primaryKeyScript = ScriptPrimaryKeyAdd(db1, tblNm, True) & vbCrLf & vbCrLf
                        indexScript = ScriptIndexAdd(db1, tblNm) & vbCrLf & vbCrLf
                        defaultScript = ScriptDefaValueAdd(db1, tblNm) & vbCrLf & vbCrLf
                        If primaryKeyScript.Length > 0 Then
                            script &= primaryKeyScript
                        End If
                        If indexScript.Length > 0 Then
                            script &= indexScript
                        End If
                        If defaultScript.Length > 0 Then
                            script &= defaultScript
                        End If
                    End If
                    Return script
                End Function
                ''' <summary>
                ''' Copies a table between databases and returns True only when the DDL-level copy
                ''' reports success. It returns False when either database name is empty or the
                ''' database does not exist, or when both names match ignoring case. It also returns
                ''' False when tblNm is empty or the table is missing in db1.
                ''' </summary>
                Friend Shared Function CopyTableFromDb1ToDb2(ByVal tblNm As String, ByVal db1 As String, ByVal db2 As String, Optional bChkExist As Boolean = True) As Boolean
                    Dim sDbNm1 As String = db1
                    If Not sDbNm1.Length > 0 Then Return False
                    If Not IsDatabaseExist5(sDbNm1) Then Return False

                    Dim sDbNm2 As String = db2
                    If Not sDbNm2.Length > 0 Then Return False
                    If Not IsDatabaseExist5(sDbNm2) Then Return False
                    ' Comparing in lower case blocks a copy onto itself even when the two names
                    ' differ only in case.
                    If sDbNm1.ToLower = sDbNm2.ToLower Then Return False

                    Dim isCopied As Boolean = False

                    Dim tn As String = tblNm
                    If Not tn.Length > 0 Then Return False

                    If tn.Length > 0 Then
                        Dim scnStrC1 As String = ConnStringOfAnyBusiness(sDbNm1)
                        If Not IsTableExist5(tn, scnStrC1) Then
                            Return isCopied
                        End If
                        Dim scnStrC2 As String = ConnStringOfAnyBusiness(sDbNm2)
                        ' With bChkExist, an existing target table is removed: the three drop
                        ' calls run first, then oSQL.DDL.RemoveTable. Without bChkExist, an
                        ' existing target is left as is and the method returns False.
                        If bChkExist Then
                            If IsTableExist5(tn, scnStrC2) Then
                                Call DropForeignKey(tn, sDbNm2)
                                Call DropIndexes(tn, sDbNm2)
                                Call DropForeignKeyRef(tn, sDbNm2)
                                oSQL.DDL.RemoveTable(tn, sDbNm2, True)
                            End If
                        End If
                        ' Existence is checked again after the removal, so the copy runs only when
                        ' db2 has no such table at this point.
                        If Not IsTableExist5(tn, scnStrC2) Then
                            isCopied = oSQL.DDL.CopyTableFromDb1ToDb2(tn, sDbNm1, sDbNm2, True)
                        End If
                    End If
                    Return isCopied

                End Function
                ''' <summary>
                ''' Resolves the eConnString value with oLIB.GetConnString and delegates to the
                ''' string overload.
                ''' </summary>
                Public Shared Function FieldList(ByVal tblNm As String, eConString As eConnString, Optional ByRef fldLst As String = "") As String
                    Return FieldList(tblNm, oLIB.GetConnString(eConString), fldLst)
                End Function
                ''' <summary>
                ''' Builds a comma list of bracketed column names of tblNm, leaving out identity
                ''' columns and columns whose system_type_id is 189. A non-empty fldLst is returned
                ''' unchanged without a query, so a caller already holding a list skips the lookup.
                ''' The list built here is returned but not written back into fldLst, and a failure
                ''' returns whatever was collected so far.
                ''' </summary>
                Public Shared Function FieldList(ByVal tblNm As String, conString As String, Optional ByRef fldLst As String = "") As String
                    Dim sql As String
                    Dim lst As String = ""
                    If fldLst.Length > 0 Then Return fldLst
                    Try
                        sql = "SELECT [name],is_identity,iif(i.system_type_id=189,1,0) AS is_ts FROM sys.columns i " & _
                            " WHERE OBJECT_NAME(object_id)=" & oLIB.Strings.ToSave(tblNm)
                        Dim reader As SqlDataReader = oSQL.Run.Reader(sql, conString)
                        If reader.HasRows Then
                            While reader.Read
                                If reader("is_identity") = 0 Then
                                    If reader("is_ts") = 0 Then
                                        ' Example: columns Id (identity), Name, Qty and a type-189
                                        ' column X give "[Name],[Qty]"; a comma is added only once
                                        ' lst already holds a name.
                                        lst &= IIf(lst.Length > 0, ",", "") & "[" & reader("name").ToString & "]"
                                    End If
                                End If
                            End While
                        End If
                    Catch ex As Exception
                    Finally
                    End Try
                    Return lst
                End Function
                ''' <summary>
                ''' Scripts a CREATE TABLE for tbl from sys.columns with one line per column. It
                ''' copies the text to the clipboard and shows it in a message box before returning
                ''' it. Returns "" when no columns are found or the query fails.
                ''' </summary>
                Public Shared Function ScriptTableAdd(ByVal db1 As String, ByVal tbl As String, Optional ByVal bDropTable As Boolean = False) As String

                    Dim strScriptTableAdd As String = ""
                    Dim sql As String

                    ' col_body is composed in SQL from the bracketed name and type name, then a
                    ' size suffix, an IDENTITY clause and the nullability. Example: a nullable
                    ' column Note that takes the ELSE branch with max_length 50 ends in (50) NULL.
                    sql = "SELECT '['+name+'] ['+TYPE_NAME(system_type_id)+'] ' +" & vbCrLf
                    sql &= "CASE" & vbCrLf
                    ' Type id 106 gets (precision,scale) and the ids listed next get no size
                    ' suffix. Every other type gets (max_length), with -1 written as max.
                    sql &= "WHEN o.system_type_id=106 THEN '('+RTRIM(CONVERT(char,precision))+','+RTRIM(CONVERT(char,scale))+')'" & vbCrLf
                    sql &= "WHEN o.system_type_id=48 OR o.system_type_id=52 OR o.system_type_id=56 OR o.system_type_id=127" & vbCrLf
                    sql &= "OR o.system_type_id=61 OR o.system_type_id=104 OR o.system_type_id=173 OR o.system_type_id=189 THEN ''" & vbCrLf
                    sql &= "ELSE '('+IIF(max_length=-1,'max',RTRIM(CONVERT(char,max_length)))+')'" & vbCrLf
                    sql &= "END" & vbCrLf
                    ' Identity columns are always written with seed 1 and increment 1.
                    sql &= "+IIF(is_identity=1,'IDENTITY(1,1) ','')" & vbCrLf
                    sql &= "+' '+IIF(is_nullable=1,'','NOT ')+'NULL' AS col_body," & vbCrLf
                    sql &= "*" & vbCrLf
                    sql &= "FROM sys.columns AS o " & vbCrLf
                    sql &= "WHERE OBJECT_NAME(o.object_id)=" & oLIB.Strings.ToSave(tbl)

                    Try
                        Dim scon As String = ConnStringOfAnyBusiness(db1)
                        Dim bs As BindingSource = GetBs(sql, scon)
                        If bs.Count > 0 Then
                            strScriptTableAdd = "CREATE TABLE [dbo].[" & tbl & "] (" & vbCrLf

                            For Each drv As DataRowView In bs
                                ' The trailing comma is left off the line whose column_id equals
                                ' the row count; that marks the last column only while column ids
                                ' run 1 to n without gaps.
                                strScriptTableAdd &= Space(5) & drv("col_body").ToString() & IIf(drv("column_id") = bs.Count, "", ",") & vbCrLf
                            Next drv

                            strScriptTableAdd &= ") ON [PRIMARY]" & vbCrLf & vbCrLf
                        End If
                    Catch ex As Exception
                    Finally
                    End Try
                    ' The script is copied and shown even when it is empty, before it is returned.
                    oLIB.copyToClip(strScriptTableAdd)
                    MessageBox.Show(strScriptTableAdd)

                    Return strScriptTableAdd

                End Function
#End Region

            End Class
        End Class
#End Region

    End Class
End Namespace
