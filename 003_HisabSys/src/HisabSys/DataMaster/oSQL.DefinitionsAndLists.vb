' Reads SQL Server catalog views to produce scripts and lists that describe a business database's
' schema: default, primary-key, foreign-key and check constraints, view and module bodies, and
' per-column definitions. Each query is built as a string, with caller-supplied names embedded
' through ToSave. It runs against the connection string that ConnStringOfAnyBusiness returns for
' the db argument. Definitions returns single strings through oSQL.Run.GetValue, and the lookups
' wrapped in Try return an empty string when the call throws. GetAsBs fills DataTables through
' GetTable and wraps each in a new BindingSource for binding or filtering. Definitions.View,
' StoredProcedure and Misc get their text through GetAsBs, so both halves share the same queries.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports HC = HisabSys.xConst.SysCnst
Imports HisabSys.oLIB


Namespace HisabSys.DataMaster
Partial Public NotInheritable Class oSQL
    Partial Public NotInheritable Class DDL
        Partial Public NotInheritable Class MetaData
            Partial Public NotInheritable Class Definitions
#Region "Definisions"

                ''' <summary>
                ''' Get Name of DF Script Internally
                ''' </summary>
                Friend Shared Function DfColumnName(dfName As String, db As String) As String
                    ' strRet starts empty, and the Catch leaves it untouched, so a failing query
                    ' returns the empty string.
                    Dim strSql As String
                    Dim strRet As String = Strings.EmptyString
                    '--
                    strSql = "SELECT COL_NAME(i.parent_object_id,i.parent_column_id) AS column_nm,"
                    ' Builds a recreation script beside the column name. For example, constraint
                    ' DF_Items_Qty with definition ((0)) on column Qty of table Items gives ALTER
                    ' TABLE [dbo].[Items] ADD CONSTRAINT [DF_Items_Qty] DEFAULT ((0)) FOR [Qty].
                    ' The table is written under [dbo] whatever its schema.
                    strSql &= vbCrLf & "'ALTER TABLE [dbo].['+OBJECT_NAME(i.parent_object_id)+'] ADD CONSTRAINT ['+i.name+'] DEFAULT '+i.definition+' FOR ['+COL_NAME(i.parent_object_id,i.parent_column_id)+']' AS DF "
                    strSql &= vbCrLf & "FROM sys.default_constraints AS i "
                    ' Matches on the constraint name alone, across all schemas.
                    strSql &= vbCrLf & "WHERE i.name = " & oLIB.Strings.ToSave(dfName) & vbCrLf
                    '--
                    Try
                        ' The query has two columns, column_nm and DF. The result is the single
                        ' value GetValue reads from that result set.
                        strRet = oSQL.Run.GetValue(strSql, ConnStringOfAnyBusiness(db))
                    Catch ex As Exception
                    End Try
                    '--
                    Return strRet
                End Function
                ''' <summary>
                ''' Lookup in the opposite direction to DfColumnName: from a table and column name
                ''' to the name of the default constraint bound to that column. In SQL Server a
                ''' column carries at most one default, so one table and column give one row unless
                ''' tables of that name exist in several schemas.
                ''' </summary>
                Friend Shared Function DFGetName(tbl As String, fld As String, db As String) As String
                    Dim strSql As String
                    Dim strRet As String = Strings.EmptyString
                    '--
                    strSql = "SELECT i.name "
                    strSql &= vbCrLf & "FROM sys.default_constraints AS i "
                    ' type='D' together with the NOT NULL test keeps only named default-constraint
                    ' rows.
                    strSql &= vbCrLf & "WHERE OBJECT_NAME(i.parent_object_id)=" & oLIB.Strings.ToSave(tbl) & " AND i.name IS NOT NULL AND i.type='D' AND COL_NAME(i.parent_object_id,i.parent_column_id) = " & oLIB.Strings.ToSave(fld)
                    '--
                    Try
                        strRet = oSQL.Run.GetValue(strSql, ConnStringOfAnyBusiness(db))
                    Catch ex As Exception
                    End Try
                    '--
                    Return strRet
                End Function
                ''' <summary>
                ''' Produces the PRIMARY KEY clause of a CREATE TABLE script for tblNm, indented by
                ''' two spaces. It has no Try, so a failing query raises to the caller instead of
                ''' giving an empty string.
                ''' </summary>
                Public Shared Function PrimaryKeyConstraint(tblNm As String, db As String) As String
                    Dim tSql As String = ""
                    ' ISNULL maps the no-primary-key case to an empty string, so a table without a
                    ' key yields "" rather than NULL.
                    tSql &= "SELECT ISNULL((SELECT '  CONSTRAINT [' + i.name + '] PRIMARY KEY ' + " & vbCrLf
                    ' In SQL Server index_id 1 is the clustered index, so a key backed by it is
                    ' scripted CLUSTERED and any other NONCLUSTERED.
                    tSql &= "CASE WHEN i.index_id = 1 " & vbCrLf
                    tSql &= "THEN 'CLUSTERED' " & vbCrLf
                    tSql &= "ELSE 'NONCLUSTERED' " & vbCrLf
                    tSql &= "END +' (' + ( " & vbCrLf
                    ' FOR XML PATH joins one ', [col]' fragment per key column, and
                    ' STUFF(...,1,2,'') cuts the leading comma and space. Columns Id and Code DESC
                    ' give ', [Id], [Code] DESC', then '[Id], [Code] DESC', and the full result
                    ' reads '  CONSTRAINT [PK_x] PRIMARY KEY CLUSTERED ([Id], [Code] DESC)'.
                    tSql &= "SELECT STUFF(CAST(( " & vbCrLf
                    tSql &= "SELECT ', [' + COL_NAME(ic.object_id, ic.column_id) + ']' + " & vbCrLf
                    ' Descending key columns keep their DESC marker, so a recreated key sorts the
                    ' same way.
                    tSql &= "CASE WHEN ic.is_descending_key = 1 " & vbCrLf
                    tSql &= "THEN ' DESC' " & vbCrLf
                    tSql &= "ELSE '' " & vbCrLf
                    tSql &= "END " & vbCrLf
                    tSql &= "FROM sys.index_columns ic " & vbCrLf
                    ' The correlation to the outer index keeps only the columns of the key being
                    ' scripted.
                    tSql &= "WHERE i.object_id = ic.object_id " & vbCrLf
                    tSql &= " AND i.index_id = ic.index_id " & vbCrLf
                    tSql &= "FOR XML PATH(N''), TYPE) AS NVARCHAR(MAX)), 1, 2, '')) + ')' " & vbCrLf
                    tSql &= "FROM sys.indexes i " & vbCrLf
                    ' The table is matched by name only, not by schema.
                    tSql &= "WHERE OBJECT_NAME(i.object_id) = " & oLIB.Strings.ToSave(tblNm) & vbCrLf
                    tSql &= "AND i.is_primary_key = 1), '') "
                    '--
                    Dim tRet As String = ""
                    ' ToString turns whatever GetValue returns into text.
                    tRet = oSQL.Run.GetValue(tSql, ConnStringOfAnyBusiness(db)).ToString
                    Return tRet
                End Function
                ''' <summary>
                ''' Short alias with the same arguments and result as PrimaryKeyConstraint.
                ''' </summary>
                Public Shared Function PK(tblNm As String, db As String) As String
                    Return PrimaryKeyConstraint(tblNm, db)
                End Function

                Friend Shared Function PKColumnName(tblNm As String, db As String) As String
                    Dim strSql As String
                    Dim strRet As String = Strings.EmptyString
                    '--
                    ' unique_index_id names the key's index, not a column: the key's columns are
                    ' that index's columns.
                    strSql = "SELECT COL_NAME(ic.object_id,ic.column_id) AS column_nm "
                    ' For a composite key this join yields one row per key column, with no ORDER
                    ' BY. The value GetValue reads is one of them, and the query sets no order
                    ' among them.
                    strSql &= vbCrLf & "FROM sys.key_constraints AS k INNER JOIN sys.index_columns AS ic ON ic.object_id = k.parent_object_id AND ic.index_id = k.unique_index_id "
                    strSql &= vbCrLf & "WHERE k.type = 'PK' AND OBJECT_NAME(k.parent_object_id) = " & oLIB.Strings.ToSave(tblNm) & vbCrLf
                    '--
                    Try
                        strRet = oSQL.Run.GetValue(strSql, ConnStringOfAnyBusiness(db))
                    Catch ex As Exception
                    End Try
                    '--
                    Return strRet
                End Function
                ''' <summary>
                ''' Finds the name of tbl's primary key constraint only when fld is one of the key's
                ''' columns. For any other column the query has no matching row.
                ''' </summary>
                Friend Shared Function PKGetName(tbl As String, fld As String, db As String) As String
                    Dim strSql As String
                    Dim strRet As String = Strings.EmptyString
                    '--
                    strSql = "SELECT i.name "
                    ' The constraint row carries no column. Joining the key's backing index
                    ' columns is what lets the column filter below apply.
                    strSql &= vbCrLf & "FROM sys.key_constraints AS i INNER JOIN sys.index_columns AS ic ON ic.object_id = i.parent_object_id AND ic.index_id = i.unique_index_id "
                    strSql &= vbCrLf & "WHERE i.type = 'PK' AND OBJECT_NAME(i.parent_object_id)=" & oLIB.Strings.ToSave(tbl) & vbCrLf
                    strSql &= " AND COL_NAME(ic.object_id,ic.column_id) = " & oLIB.Strings.ToSave(fld) & vbCrLf
                    '--
                    Try
                        strRet = oSQL.Run.GetValue(strSql, ConnStringOfAnyBusiness(db))
                    Catch ex As Exception
                    End Try
                    '--
                    Return strRet
                End Function
                ''' <summary>
                ''' Finds the foreign key that uses fld of tbl as a referencing column. A column
                ''' that takes part in several foreign keys yields several rows, and only the value
                ''' GetValue reads comes back.
                ''' </summary>
                Friend Shared Function FKGetName(tbl As String, fld As String, db As String) As String
                    Dim strSql As String
                    Dim strRet As String = Strings.EmptyString
                    '--
                    strSql = "SELECT OBJECT_NAME(ic.constraint_object_id) AS name "
                    strSql &= vbCrLf & "FROM sys.foreign_key_columns AS ic "
                    strSql &= vbCrLf & "WHERE OBJECT_NAME(ic.parent_object_id) = " & oLIB.Strings.ToSave(tbl) & vbCrLf
                    strSql &= " AND COL_NAME(ic.parent_object_id,ic.parent_column_id) = " & oLIB.Strings.ToSave(fld)
                    '--
                    Try
                        strRet = oSQL.Run.GetValue(strSql, ConnStringOfAnyBusiness(db))
                    Catch ex As Exception
                    End Try
                    '--
                    Return strRet
                End Function

                ''' <summary>
                ''' Scripts an existing foreign key, looked up by name, as ALTER TABLE ... WITH
                ''' CHECK ADD CONSTRAINT ... FOREIGN KEY ... REFERENCES .... CHAR(13)+CHAR(10)
                ''' inside the SQL puts CRLF line breaks into the produced text. When bCombi is
                ''' True, a second statement, ALTER TABLE ... CHECK CONSTRAINT [name], follows after
                ''' a blank line.
                ''' </summary>
                Friend Shared Function FK(fkNm As String, db As String, Optional bCombi As Boolean = False) As String
                    Dim strSql As String
                    Dim strRet As String = Strings.EmptyString
                    '--
                    strSql = "SELECT " & vbCrLf
                    ' SQLMain and SQLTrigger are expression fragments, not statements. They are
                    ' spliced into the SELECT list, evaluated by the server, and come back as the
                    ' finished script in column FK.
                    Dim SQLMain As String = ""
                    Dim SQLTrigger As String = ""
                    SQLMain = ""
                    SQLMain &= " 'ALTER TABLE [dbo].['+OBJECT_NAME(i.parent_object_id)+']  WITH CHECK '+ " & vbCrLf
                    SQLMain &= "+'ADD  CONSTRAINT ['+i.name+'] FOREIGN KEY(['+COL_NAME(ic.parent_object_id,ic.parent_column_id)+']) ' +CHAR(13)+CHAR(10) " & vbCrLf
                    SQLMain &= "+'REFERENCES [dbo].['+OBJECT_NAME(ic.referenced_object_id)+'] (['+COL_NAME(ic.referenced_object_id,ic.referenced_column_id)+']) ' +CHAR(13)+CHAR(10) " & vbCrLf
                    ' update_referential_action and delete_referential_action equal 1 for CASCADE.
                    ' Only that value adds an ON UPDATE or ON DELETE clause; any other action
                    ' leaves the line empty.
                    SQLMain &= "+IIF(i.update_referential_action=1,'ON UPDATE CASCADE ','')+CHAR(13)+CHAR(10) " & vbCrLf
                    SQLMain &= "+IIF(i.delete_referential_action=1,'ON DELETE CASCADE ','') " & vbCrLf

                    SQLTrigger = ""
                    SQLTrigger &= "'ALTER TABLE [dbo].['+OBJECT_NAME(i.parent_object_id)+'] CHECK '+" & vbCrLf
                    SQLTrigger &= "+'CONSTRAINT ['+i.name+'] ' " & vbCrLf
                    strSql &= SQLMain & vbCrLf
                    ' The extra statement is joined with + so it stays inside the same string
                    ' expression. Two CRLFs separate it from the ADD CONSTRAINT statement.
                    If bCombi Then
                        strSql &= vbCrLf & "+CHAR(13)+CHAR(10)+CHAR(13)+CHAR(10)+ " & SQLTrigger & vbCrLf
                    End If
                    strSql &= " AS FK " & vbCrLf
                    strSql &= "FROM sys.objects AS ii " & vbCrLf
                    strSql &= "INNER JOIN sys.foreign_keys AS i ON ii.object_id=i.object_id " & vbCrLf
                    ' sys.foreign_key_columns holds one row per column pair, so a foreign key over
                    ' several columns produces several rows, each scripting one pair.
                    strSql &= "INNER JOIN sys.foreign_key_columns AS ic ON ii.object_id=ic.constraint_object_id " & vbCrLf
                    strSql &= "WHERE ii.type = 'F' " & vbCrLf
                    ' The lookup is by constraint name only, across all schemas.
                    strSql &= "AND OBJECT_NAME(ic.constraint_object_id) = " & oLIB.Strings.ToSave(fkNm) & vbCrLf
                    '--
                    Try
                        strRet = oSQL.Run.GetValue(strSql, ConnStringOfAnyBusiness(db))
                    Catch ex As Exception
                    End Try
                    '--
                    Return strRet
                End Function
                ''' <summary>
                ''' Returns the referencing column of the named foreign key. A multi-column key
                ''' returns several rows, and only the value GetValue reads comes back.
                ''' </summary>
                Friend Shared Function FKColumnName(fkName As String, db As String) As String
                    Dim strSql As String
                    Dim strRet As String = Strings.EmptyString
                    '--
                    strSql = "SELECT COL_NAME(ic.parent_object_id,ic.parent_column_id) AS FKColumn " & vbCrLf
                    strSql &= "FROM sys.foreign_key_columns AS ic  " & vbCrLf
                    strSql &= "WHERE OBJECT_NAME(ic.constraint_object_id) = " & oLIB.Strings.ToSave(fkName) & vbCrLf
                    '--
                    Try
                        strRet = oSQL.Run.GetValue(strSql, ConnStringOfAnyBusiness(db))
                    Catch ex As Exception
                    End Try
                    '--
                    Return strRet
                End Function

                ''' <summary>
                ''' Reads the view text from INFORMATION_SCHEMA.VIEWS through ViewDefinitionList,
                ''' whose VIEW_DEFINITION column holds at most 4000 characters. ViewLarger
                ''' reassembles the full text from syscomments instead.
                ''' </summary>
                Public Shared Function View(vewNm As String, db As String) As String
                    Dim vRet As String = ""
                    '--
                    Dim bs As BindingSource
                    bs = GetAsBs.ViewDefinitionList(db, vewNm)
                    ' Text is returned only when exactly one row matches. No match, or several
                    ' views sharing the name, gives an empty string.
                    If bs.Count = 1 Then
                        vRet = bs(0).Item("view_definition").ToString
                    End If
                    Return vRet
                End Function
                ''' <summary>
                ''' Delegates to StoredProcedure because a view's text is stored in syscomments like
                ''' a procedure's, split into ordered chunks that StoredProcedure concatenates.
                ''' </summary>
                Public Shared Function ViewLarger(vewNm As String, db As String) As String
                    Dim vRet As String = ""
                    vRet = StoredProcedure(vewNm, db)
                    Return vRet
                End Function
                ''' <summary>
                ''' Concatenates every body chunk returned for procNm, in the id, number, colid
                ''' order that StoredProcedureDefinitionList sets. This rebuilds text longer than
                ''' one syscomments row; no rows give an empty string. An empty procNm removes the
                ''' name filter, so the bodies of all readable non-table objects would be joined.
                ''' </summary>
                Public Shared Function StoredProcedure(procNm As String, db As String) As String
                    Dim vRet As String = ""
                    '--
                    Dim bs As BindingSource
                    bs = GetAsBs.StoredProcedureDefinitionList(db, procNm)
                    For Each rw As DataRowView In bs
                        vRet &= rw.Item("body").ToString
                    Next
                    Return vRet
                End Function
                ''' <summary>
                ''' Returns the text of a non-table object. For CHECK and DEFAULT constraints, whose
                ''' stored text is only the expression, it wraps that expression into an ALTER TABLE
                ''' script.
                ''' </summary>
                Public Shared Function Misc(objNm As String, db As String, Optional DF_Field As String = "") As String
                    Dim vRet As String = ""
                    '--
                    Dim bs As BindingSource
                    bs = GetAsBs.StoredProcedureDefinitionList(db, objNm)
                    Dim type As String = ""
                    Dim SchemaNM As String = ""
                    Dim tableNM As String = ""
                    For Each rw As DataRowView In bs
                        ' Each row overwrites type, SchemaNM and tableNM while the body chunks
                        ' accumulate. When objNm names one object, every row carries the same
                        ' values.
                        type = rw!type.ToString.Trim
                        SchemaNM = rw!SchemaNM.ToString.Trim
                        tableNM = rw!table_nm.ToString.Trim
                        vRet &= rw.Item("body").ToString
                    Next
                    ' Codes FN, P, TR and V, and any other code, leave the concatenated body
                    ' unchanged. With no rows, type stays empty and the result is the empty
                    ' string.
                    Select Case type
                        Case "C"    'CHECK_CONSTRAINT
                            ' Scripts only when body, schema and table are all known; otherwise
                            ' the bare expression is returned. Example: CK_Qty on dbo.Items with
                            ' body ([Qty]>(0)) becomes ALTER TABLE [dbo].[Items] WITH CHECK ADD
                            ' CONSTRAINT [CK_Qty] CHECK (([Qty]>(0))), then a blank line, then
                            ' ALTER TABLE [dbo].[Items] CHECK CONSTRAINT [CK_Qty].
                            If Not vRet.IsEmpty And Not SchemaNM.IsEmpty And Not tableNM.IsEmpty Then
                                Dim strVRet As String = vRet
                                vRet = "ALTER TABLE [" & SchemaNM & "].[" & tableNM & "] WITH CHECK " & vbCrLf
                                vRet &= "ADD  CONSTRAINT [" & objNm & "] CHECK (" & strVRet & ") " & vbCrLf & vbCrLf
                                vRet &= "ALTER TABLE [" & SchemaNM & "].[" & tableNM & "] CHECK CONSTRAINT [" & objNm & "] " & vbCrLf
                            End If

                        ' A default's stored text does not name its column, so the caller must
                        ' pass DF_Field; without it the bare expression is returned. Example:
                        ' DF_Items_Qty with body ((0)) and DF_Field Qty gives ALTER TABLE
                        ' [dbo].[Items] ADD CONSTRAINT [DF_Items_Qty] DEFAULT ((0)) FOR [Qty].
                        Case "D"
                            'DEFAULT_CONSTRAINT
                            If Not vRet.IsEmpty And Not SchemaNM.IsEmpty And Not tableNM.IsEmpty And Not DF_Field.IsEmpty Then
                                Dim strVRet As String = vRet
                                vRet = "ALTER TABLE [" & SchemaNM & "].[" & tableNM & "] " & vbCrLf
                                vRet &= "ADD  CONSTRAINT [" & objNm & "] DEFAULT " & strVRet & " FOR [" & DF_Field & "]" & vbCrLf
                            End If
                        Case "FN"
                            'SQL_SCALAR_FUNCTION
                        Case "P"
                            'SQL_STORED_PROCEDURE
                        Case "TR"
                            'SQL_TRIGGER
                        Case "V"
                            'VIEW
                        Case Else

                    End Select
                    Return vRet
                End Function
#End Region
            End Class
            ''' <summary>
            ''' Query side of the catalog reads. The private Get...Table functions build SQL and
            ''' fill a DataTable through GetTable. The ...List functions wrap each table in a fresh
            ''' BindingSource, and some of them add a client-side Filter.
            ''' </summary>
            Public NotInheritable Class GetAsBs
#Region "Lists"
#Region "Common"
                Private Shared Function GetObjectsAsTable(db As String, typ As eTyp) As DataTable
                    ' Maps eTyp to the sys.objects type code: U table, V view, PK primary key, D
                    ' default, F foreign key, TR trigger. A value not listed keeps the initial U,
                    ' so tables are listed.
                    Dim Typ_1 As String = "U"
                    Select Case typ
                        Case eTyp.Table
                            Typ_1 = "U"
                        Case eTyp.View
                            Typ_1 = "V"
                        Case eTyp.PK
                            Typ_1 = "PK"
                        Case eTyp.DF
                            Typ_1 = "D"
                        Case eTyp.FK
                            Typ_1 = "F"
                        Case eTyp.TR
                            Typ_1 = "TR"
                    End Select
                    Dim strSql As String
                    ' SchemaNm comes back wrapped in brackets, for example [dbo].
                    strSql = "SELECT '['+SCHEMA_NAME(o.schema_id)+']' AS SchemaNm,o.* " & vbCrLf
                    strSql &= "FROM sys.objects AS o " & vbCrLf
                    strSql &= "WHERE type =" & oLIB.Strings.ToSave(Typ_1)
                    Return GetTable(strSql, ConnStringOfAnyBusiness(db))
                End Function
                ''' <summary>
                ''' String overload: an empty typ lists every object except types S, TT, IT and SQ
                ''' (system tables, table types, internal tables, service queues), sorted by type.
                ''' '*' lists every object with all sys.objects columns and no filter. Any other
                ''' value is used as the type code. Apart from '*', only name and type follow the
                ''' three computed columns.
                ''' </summary>
                Private Shared Function GetObjectsAsTable(db As String, Optional typ As String = "") As DataTable
                    Dim strSql As String
                    strSql = "SELECT OBJECT_NAME(o.object_id) AS object_nm,OBJECT_NAME(o.parent_object_id) AS table_nm, " & vbCrLf
                    strSql &= "'['+SCHEMA_NAME(o.schema_id)+']' AS SchemaNm, " & vbCrLf
                    If typ = "*" Then
                        strSql &= "o.* " & vbCrLf
                    Else
                        strSql &= "o.name, o.type " & vbCrLf
                    End If
                    strSql &= "FROM sys.objects AS o " & vbCrLf
                    If String.IsNullOrEmpty(typ) Then
                        strSql &= "WHERE NOT o.type IN ('S','TT','IT','SQ') " & vbCrLf
                        strSql &= "ORDER BY o.type "
                    Else
                        If Not typ = "*" Then
                            strSql &= "WHERE type =" & oLIB.Strings.ToSave(typ)
                        End If
                    End If
                    Return GetTable(strSql, ConnStringOfAnyBusiness(db))
                End Function
#End Region
#Region "Table"
                ''' <summary>
                ''' Returns one row per column with its catalog attributes plus two generated
                ''' fragments. DF is the CONSTRAINT ... DEFAULT clause, and dj_type is the column's
                ''' line for a CREATE TABLE script. An empty tblNm covers all user tables; otherwise
                ''' only tables with that name are read.
                ''' </summary>
                Private Shared Function GetTableStructureAll(db As String, Optional tblNm As String = "", Optional bNoCollate As Boolean = True) As DataTable
                    'Metadata
                    'GET ME ALL

                    Dim strSql As String
                    strSql = "SELECT OBJECT_NAME(i.object_id) AS table_nm, i.object_id " & vbCrLf
                    strSql &= ",i.name,i.column_id,t.name AS data_type,i.max_length,i.PRECISION,i.scale" & vbCrLf
                    strSql &= ",i.is_nullable,i.is_ansi_padded,i.is_identity,t.is_user_defined,t.is_assembly_type,i.is_computed" & vbCrLf

                    ' For a column without a default, default_object_id is 0 and OBJECT_NAME(0) is
                    ' NULL. With SQL Server's default NULL concatenation, the whole DF value is
                    ' then NULL rather than empty.
                    strSql &= ",'CONSTRAINT [' + OBJECT_NAME(i.default_object_id) + ']'+' DEFAULT ' + " & " OBJECT_DEFINITION(i.default_object_id) AS DF, " & vbCrLf

                    ' dj_type starts with a carriage return and four spaces, so joined rows lay
                    ' out one column per line, for example '    [Qty] [int] NOT NULL'.
                    strSql &= " CHAR(13) + '    [' + i.name + '] ' + " & vbCrLf

                    ' Computed columns take only the AS branch, so the type, nullability, CHECK
                    ' and IDENTITY parts apply only to stored columns.
                    strSql &= "CASE WHEN i.is_computed = 1" & vbCrLf
                    strSql &= "THEN 'AS ' + OBJECT_DEFINITION(i.[object_id], i.column_id)" & vbCrLf
                    strSql &= "ELSE" & vbCrLf
                    ' When system_type_id and user_type_id differ, the column uses an alias type,
                    ' which is written schema-qualified, such as [dbo].[Money]. Built-in types are
                    ' written as [int], [nvarchar] and so on.
                    strSql &= "CASE WHEN i.system_type_id != i.user_type_id" & vbCrLf

                    strSql &= "THEN '[' + SCHEMA_NAME(t.[schema_id]) + '].[' + t.name + ']'" & vbCrLf
                    strSql &= "ELSE '[' + t.name + ']' " & vbCrLf
                    strSql &= "END  +" & vbCrLf
                    strSql &= "CASE" & vbCrLf
                    ' max_length is in bytes and -1 means MAX, so varchar(50) gives (50) and
                    ' varbinary(max) gives (MAX).
                    strSql &= "WHEN t.name IN ('varchar', 'char', 'varbinary', 'binary')" & vbCrLf

                    strSql &= "THEN '(' + CASE WHEN i.max_length = -1" & vbCrLf
                    strSql &= "THEN 'MAX'" & vbCrLf
                    strSql &= "ELSE CAST(i.max_length AS VARCHAR(5))" & vbCrLf
                    strSql &= "END + ')'" & vbCrLf

                    strSql &= "WHEN t.name IN ('nvarchar', 'nchar')" & vbCrLf
                    strSql &= "THEN '(' + CASE WHEN i.max_length = -1" & vbCrLf
                    strSql &= "THEN 'MAX'" & vbCrLf
                    ' nvarchar and nchar store two bytes per character, so max_length 100 becomes
                    ' (50).
                    strSql &= "ELSE CAST(i.max_length / 2 AS VARCHAR(5))" & vbCrLf


                    strSql &= "END + ')'" & vbCrLf
                    strSql &= "WHEN t.name IN ('datetime2', 'time2', 'datetimeoffset')" & vbCrLf

                    ' These types carry only a fractional-seconds scale, so datetime2 with scale 3
                    ' gives (3).
                    strSql &= "THEN '(' + CAST(i.scale AS VARCHAR(5)) + ')' " & vbCrLf
                    strSql &= "WHEN t.name IN ('decimal', 'numeric')" & vbCrLf

                    ' decimal and numeric take precision and scale, so precision 18 and scale 2
                    ' give (18,2).
                    strSql &= "THEN '(' + CAST(i.[precision] AS VARCHAR(5)) + ',' + CAST(i.scale AS VARCHAR(5)) + ')' " & vbCrLf
                    strSql &= "ELSE '' " & vbCrLf
                    strSql &= "END + " & vbCrLf

                    ' bNoCollate defaults to True, which omits COLLATE. With False, a COLLATE
                    ' clause is added for character columns of built-in types; alias types are
                    ' left out.
                    If Not bNoCollate Then
                        strSql &= "CASE WHEN i.collation_name IS NOT NULL AND i.system_type_id = i.user_type_id " & vbCrLf
                        strSql &= "THEN ' COLLATE ' + i.collation_name " & vbCrLf
                        strSql &= "ELSE '' " & vbCrLf
                        strSql &= "END + " & vbCrLf
                    End If

                    strSql &= "CASE WHEN i.is_nullable = 1 " & vbCrLf
                    strSql &= "THEN ' NULL' " & vbCrLf
                    strSql &= "ELSE ' NOT NULL' " & vbCrLf
                    strSql &= "END + " & vbCrLf
                    ' A column-level CHECK constraint from the LEFT JOIN below is appended inline.
                    ' A column with two such constraints appears in two rows, each scripting one
                    ' of them.
                    strSql &= "CASE WHEN cc.[object_id] IS NOT NULL " & vbCrLf
                    strSql &= "THEN ' CONSTRAINT [' + cc.name + '] CHECK ' + cc.[definition] " & vbCrLf
                    strSql &= "ELSE '' " & vbCrLf
                    strSql &= "END + " & vbCrLf
                    ' IDENTITYPROPERTY reads the table's seed and increment, giving for example
                    ' IDENTITY(1,1).
                    strSql &= "CASE WHEN i.is_identity = 1 " & vbCrLf
                    strSql &= "THEN ' IDENTITY(' + CAST(IDENTITYPROPERTY(i.[object_id], 'SeedValue') AS VARCHAR(5)) + ',' + " & vbCrLf
                    strSql &= "CAST(IDENTITYPROPERTY(i.[object_id], 'IncrementValue') AS VARCHAR(5)) + ')'  " & vbCrLf
                    strSql &= "ELSE '' " & vbCrLf
                    strSql &= "END  " & vbCrLf
                    strSql &= "END  dj_type " & vbCrLf

                    strSql &= "FROM sys.columns AS i " & vbCrLf
                    strSql &= "JOIN sys.types AS t ON i.user_type_id=t.user_type_id" & vbCrLf
                    strSql &= "JOIN sys.tables AS t2 ON i.object_id=t2.object_id" & vbCrLf
                    ' NOLOCK reads the check constraints without taking shared locks.
                    strSql &= "LEFT JOIN sys.check_constraints cc WITH(NOLOCK) ON i.[object_id] = cc.parent_object_id AND cc.parent_column_id = i.column_id" & vbCrLf
                    If String.IsNullOrEmpty(tblNm) Then
                        strSql &= "WHERE t2.type ='U' " & vbCrLf
                    Else
                        strSql &= "WHERE OBJECT_NAME(i.object_id) = " & oLIB.Strings.ToSave(tblNm)
                    End If
                    strSql &= "ORDER BY i.OBJECT_ID"

                    Return GetTable(strSql, ConnStringOfAnyBusiness(db))
                End Function
                ''' <summary>
                ''' Takes the table name before the database, unlike GetTableStructureAll, and
                ''' forwards both unchanged.
                ''' </summary>
                Private Shared Function GetTableStructure(tblNm As String, db As String, Optional bNoCollate As Boolean = True) As DataTable
                    'Metadata

                    Dim tbl As DataTable
                    tbl = GetTableStructureAll(db, tblNm, bNoCollate)
                    Return tbl
                End Function
#End Region
#Region "IT_Depends"
                ''' <summary>
                ''' Makes sure dbo.It_Depends exists before querying it. When
                ''' Creates.IsExistIt_Depends reports it missing, the script from Scripts.It_Depends
                ''' is run through DDL.Run. The SELECT follows in either case.
                ''' </summary>
                Private Shared Function GetIt_DependsTable(db As String, objNm As String, Optional iteration As Integer = 0) As DataTable
                    Dim bExists As Boolean = False
                    bExists = Creates.IsExistIt_Depends(db)
                    If Not bExists Then
                        Dim cmdTxt As String = Scripts.It_Depends()
                        If Not cmdTxt.IsEmpty Then
                            bExists = DDL.Run(cmdTxt, ConnStringOfAnyBusiness(db), NONQUERY_FAIL)
                        End If
                    End If
                    '--
                    Dim strSql As String
                    ' objNm is embedded as a literal with its single quotes doubled, so a'b
                    ' becomes 'a''b'. iteration goes in as the second argument in integer text
                    ' form, 0 by default.
                    strSql = "SELECT * FROM dbo.It_Depends('" & Replace(objNm, "'", "''") & "'," & iteration.ToString & ")"
                    Return GetTable(strSql, ConnStringOfAnyBusiness(db))
                End Function
                Friend Shared Function It_DependsList(db As String, objNm As String, Optional iteration As Integer = 0) As BindingSource
                    Dim tbl As DataTable
                    tbl = GetIt_DependsTable(db, objNm, iteration)
                    Dim bs As BindingSource = New BindingSource()
                    bs.DataSource = tbl
                    Return bs
                End Function
#End Region
#Region "Dependencies"
                Private Shared Function GetDependenciesTable(db As String, Optional typ As String = "") As DataTable
                    Dim strSql As String
                    strSql = Scripts.Dependencies
                    Return GetTable(strSql, ConnStringOfAnyBusiness(db))
                End Function
                ''' <summary>
                ''' Runs the Scripts.Dependencies query over the whole database and narrows the
                ''' result on the client. A non-empty typ sets the BindingSource Filter on the
                ''' TheReferredType column, compared with typ as rendered by ToSave, and leaves the
                ''' DataTable itself complete.
                ''' </summary>
                Friend Shared Function DependenciesList(db As String, Optional typ As String = "") As BindingSource
                    Dim tbl As DataTable
                    tbl = GetDependenciesTable(db, typ)
                    Dim bs As BindingSource = New BindingSource()
                    bs.DataSource = tbl
                    If Not typ.IsEmpty Then
                        bs.Filter = "TheReferredType = " & typ.ToSave
                    End If
                    Return bs
                End Function
                ''' <summary>
                ''' The two ObjectList overloads mirror the two GetObjectsAsTable overloads. The
                ''' eTyp one is private and is reached through TableList.
                ''' </summary>
                Private Shared Function ObjectList(db As String, typ As eTyp) As BindingSource
                    Dim tbl As DataTable
                    tbl = GetObjectsAsTable(db, typ)
                    Dim bs As BindingSource = New BindingSource()
                    bs.DataSource = tbl
                    Return bs
                End Function
                Friend Shared Function ObjectList(db As String, Optional typ As String = "") As BindingSource
                    Dim tbl As DataTable
                    tbl = GetObjectsAsTable(db, typ)
                    Dim bs As BindingSource = New BindingSource()
                    bs.DataSource = tbl
                    Return bs
                End Function

                ''' <summary>
                ''' Combines two sets with UNION ALL. Objects referenced by some SQL expression are
                ''' flagged ref = 1, and objects that nothing references are flagged ref = 0. typ
                ''' filters both halves by type code; tblNm narrows only the ref = 0 half.
                ''' </summary>
                Friend Shared Function ObjectListDependedOrder(db As String, Optional typ As String = "", Optional tblNm As String = ""
                          ) As BindingSource
                    Dim strSql As String
                    strSql = "SELECT DISTINCT " & vbCrLf
                    strSql &= "referenced_entity_name AS name, referenced_id AS object_id, b.type, 1 AS ref " & vbCrLf
                    strSql &= "FROM sys.sql_expression_dependencies i " & vbCrLf
                    ' The join is on name, not id, so a name shared by several objects matches
                    ' each of them. Without typ, a referenced name with no matching object still
                    ' appears, with a NULL type.
                    strSql &= "LEFT JOIN sys.objects b ON i.referenced_entity_name = b.name " & vbCrLf

                    ' Filtering on b.type also drops rows where the LEFT JOIN found no object,
                    ' since NULL never equals the code.
                    If Not typ.IsEmpty Then
                        strSql &= "WHERE b.type = " & typ.ToSave & vbCrLf
                    End If

                    strSql &= "UNION ALL " & vbCrLf
                    strSql &= "SELECT i.name,i.object_id,i.type, 0 AS ref " & vbCrLf
                    strSql &= "FROM sys.objects i " & vbCrLf

                    ' NOT IN over the referenced names keeps only objects that no expression
                    ' references by name.
                    strSql &= "WHERE i.name NOT IN "
                    strSql &= "(SELECT DISTINCT " & vbCrLf
                    strSql &= "referenced_entity_name AS referenced_name " & vbCrLf
                    strSql &= "FROM sys.sql_expression_dependencies) " & vbCrLf
                    If Not typ.IsEmpty Then
                        strSql &= "AND i.type = " & typ.ToSave & vbCrLf
                    End If
                    If Not tblNm.IsEmpty Then
                        strSql &= "AND i.name = " & tblNm.ToSave
                    End If
                    Dim tbl As DataTable
                    tbl = GetTable(strSql, ConnStringOfAnyBusiness(db))
                    Dim bs As New BindingSource
                    bs.DataSource = tbl
                    Return bs
                End Function

#End Region
#Region "Table"
                ''' <summary>
                ''' Lists tables only, through the eTyp overload with type code U.
                ''' </summary>
                Friend Shared Function TableList(db As String) As BindingSource
                    Return ObjectList(db, eTyp.Table)
                End Function
                Friend Shared Function TableStructureListAll(db As String, Optional tblNm As String = "", Optional bNoCollate As Boolean = True) As BindingSource
                    Dim tbl As DataTable
                    tbl = GetTableStructureAll(db, tblNm, bNoCollate)
                    Dim bs As BindingSource = New BindingSource()
                    bs.DataSource = tbl
                    Return bs
                End Function
                Friend Shared Function TableStructureList(tblNm As String, db As String, Optional bNoCollate As Boolean = True) As BindingSource
                    Dim tbl As DataTable
                    tbl = GetTableStructure(tblNm, db, bNoCollate)
                    Dim bs As BindingSource = New BindingSource()
                    bs.DataSource = tbl
                    Return bs
                End Function
#End Region
#Region "FK"
                ''' <summary>
                ''' Returns one row per foreign-key column pair. Each row gives the referenced table
                ''' and column, the referencing table and column, an ALTER TABLE ... ADD CONSTRAINT
                ''' script built like FK's without the CHECK CONSTRAINT part, and all
                ''' sys.foreign_keys columns.
                ''' </summary>
                Friend Shared Function FKList(db As String, Optional tblNm As String = "") As BindingSource
                    Dim strSql As String
                    strSql = "SELECT OBJECT_NAME(ic.referenced_object_id) AS PKUnq_Table," & vbCrLf
                    strSql &= "COL_NAME(ic.referenced_object_id,ic.referenced_column_id) AS PKUnq_Column," & vbCrLf
                    strSql &= "OBJECT_NAME(i.parent_object_id) AS FK_Table," & vbCrLf
                    strSql &= "COL_NAME(ic.parent_object_id,ic.parent_column_id) AS FKColumn, " & vbCrLf
                    strSql &= "'ALTER TABLE [dbo].['+OBJECT_NAME(i.parent_object_id)+']  WITH CHECK ' +CHAR(13)+CHAR(10) " & vbCrLf
                    strSql &= "+'ADD  CONSTRAINT ['+i.name+'] FOREIGN KEY(['+COL_NAME(ic.parent_object_id,ic.parent_column_id)+']) ' +CHAR(13)+CHAR(10) " & vbCrLf
                    strSql &= "+'REFERENCES [dbo].['+OBJECT_NAME(ic.referenced_object_id)+'] (['+COL_NAME(ic.referenced_object_id,ic.referenced_column_id)+']) ' +CHAR(13)+CHAR(10)  " & vbCrLf
                    strSql &= "+IIF(i.update_referential_action=1,'ON UPDATE CASCADE ','') +CHAR(13)+CHAR(10) " & vbCrLf
                    strSql &= "+IIF(i.delete_referential_action=1,'ON DELETE CASCADE ','') " & vbCrLf
                    strSql &= " AS FK, " & vbCrLf
                    strSql &= "i.* " & vbCrLf

                    strSql &= "FROM sys.objects AS ii INNER JOIN sys.foreign_keys AS i ON ii.object_id=i.object_id " & vbCrLf
                    strSql &= " INNER JOIN sys.foreign_key_columns AS ic ON ii.object_id=ic.constraint_object_id " & vbCrLf
                    strSql &= "WHERE ii.type = 'F' "
                    If Not tblNm.IsEmpty Then
                        ' The filter is on the referencing table, so keys on other tables that
                        ' point at tblNm are not included.
                        strSql &= vbCrLf & "AND OBJECT_NAME(i.parent_object_id) = " & tblNm.ToSave
                    End If
                    Dim tbl As DataTable
                    tbl = GetTable(strSql, ConnStringOfAnyBusiness(db))
                    Dim bs As New BindingSource
                    bs.DataSource = tbl
                    Return bs
                End Function
#End Region
#Region "View"
                ''' <summary>
                ''' Same two-half shape as ObjectListDependedOrder, fixed to views: referenced views
                ''' get ref = 1 and unreferenced views get ref = 0. tblNm narrows only the
                ''' unreferenced half.
                ''' </summary>
                Friend Shared Function ViewList(db As String, Optional tblNm As String = "") As BindingSource
                    Dim strSql As String
                    strSql = "SELECT DISTINCT " & vbCrLf
                    strSql &= "referenced_entity_name AS name, referenced_id AS object_id, b.type, 1 AS ref " & vbCrLf
                    strSql &= "FROM sys.sql_expression_dependencies i " & vbCrLf
                    strSql &= "LEFT JOIN sys.objects b ON i.referenced_entity_name = b.name " & vbCrLf
                    strSql &= "WHERE b.type='V' " & vbCrLf

                    strSql &= "UNION ALL " & vbCrLf
                    strSql &= "SELECT i.name,i.object_id,i.type, 0 AS ref " & vbCrLf
                    strSql &= "FROM sys.objects i " & vbCrLf
                    strSql &= "WHERE i.name NOT IN "
                    strSql &= "(SELECT DISTINCT " & vbCrLf
                    strSql &= "referenced_entity_name AS referenced_name " & vbCrLf
                    strSql &= "FROM sys.sql_expression_dependencies) " & vbCrLf
                    strSql &= "AND i.type='V' " & vbCrLf

                    If Not tblNm.IsEmpty Then
                        strSql &= "AND i.name = " & tblNm.ToSave
                    End If
                    Dim tbl As DataTable
                    tbl = GetTable(strSql, ConnStringOfAnyBusiness(db))
                    Dim bs As New BindingSource
                    bs.DataSource = tbl
                    Return bs
                End Function
                ''' <summary>
                ''' An empty tblNm returns every view's definition. View relies on a named lookup
                ''' giving exactly one row.
                ''' </summary>
                Friend Shared Function ViewDefinitionList(db As String, Optional tblNm As String = "") As BindingSource
                    Dim strSql As String
                    strSql = "SELECT view_definition " & vbCrLf
                    strSql &= "FROM information_schema.views AS i " & vbCrLf
                    If Not tblNm.IsEmpty Then
                        strSql &= "WHERE i.table_name = " & tblNm.ToSave
                    End If
                    Dim tbl As DataTable
                    tbl = GetTable(strSql, ConnStringOfAnyBusiness(db))
                    Dim bs As New BindingSource
                    bs.DataSource = tbl
                    Return bs
                End Function
#End Region
#Region "Store Procedure"
                ''' <summary>
                ''' Reads module text from syscomments, where long text is split over several rows.
                ''' ORDER BY id, number, colid keeps each object's rows together and in sequence, so
                ''' callers can concatenate body. encrypted = 0 skips modules stored with
                ''' encryption.
                ''' </summary>
                Friend Shared Function StoredProcedureDefinitionList(db As String, Optional procNm As String = "") As BindingSource
                    Dim strSql As String
                    strSql = "SELECT OBJECT_NAME(i.id) AS name, o.type, i.text AS body " & vbCrLf
                    ' Misc uses the unbracketed table_nm and SchemaNM to script constraints. For
                    ' objects without a parent, table_nm is NULL.
                    strSql &= ",OBJECT_NAME(o.parent_object_id) AS table_nm,SCHEMA_NAME(o.schema_id) AS SchemaNM " & vbCrLf
                    strSql &= "FROM syscomments i " & vbCrLf
                    strSql &= "LEFT JOIN sys.objects o ON i.id=o.object_id " & vbCrLf
                    ' o.type<>'U' also drops rows whose object the LEFT JOIN did not find, since a
                    ' comparison with NULL is not true.
                    strSql &= "WHERE encrypted = 0 AND o.type<>'U' " & vbCrLf
                    If Not procNm.IsEmpty Then
                        strSql &= " AND OBJECT_NAME(i.id) = " & procNm.ToSave & vbCrLf
                    End If
                    strSql &= "ORDER BY i.id,i.number, i.colid " & vbCrLf
                    Dim tbl As DataTable
                    tbl = GetTable(strSql, ConnStringOfAnyBusiness(db))
                    Dim bs As New BindingSource
                    bs.DataSource = tbl
                    Return bs
                End Function
#End Region
#End Region
            End Class
            Partial Public NotInheritable Class ModiStructure
            End Class
        End Class
    End Class
End Class
End Namespace
