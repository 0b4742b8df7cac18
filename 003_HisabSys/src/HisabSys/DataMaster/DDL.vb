' Builds SQL Server catalog queries for inspecting database structure. Scripts.Dependencies builds
' one UNION ALL query that lists dependency edges as (entity, type, hard or soft, referred entity,
' referred type). Scripts.It_Depends embeds that query in the text of a table-valued function that
' walks those edges level by level from a named object. Both only return text, so the caller must
' execute it. TwoDBs compares the sys.objects catalogs of two databases by object name and returns
' a DataTable, or a BindingSource bound to one, reaching the second database through three-part
' names on the first one's connection.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports HisabSys.DataMaster.oSQL

Namespace HisabSys.DataMaster
Partial Public NotInheritable Class oSQL
    Partial Public NotInheritable Class DDL
        Partial Public NotInheritable Class MetaData

#Region "Table_Dependency"

            Partial Public NotInheritable Class Scripts
                ''' <summary>
                ''' Returns the query text without running it. Every UNION ALL branch must yield
                ''' five columns in the same order (EntityName, EntityType, DependencyType,
                ''' TheReferredEntity, TheReferredType), because It_Depends inserts this text
                ''' directly into a five-column table variable. The 'hard' branches read catalog
                ''' links such as user-defined types, trigger parents, defaults, rules, XML schema
                ''' collections, foreign keys and partitioning. The last branch reads 'soft' edges
                ''' from sys.sql_expression_dependencies. It_Depends matches rows to each other by
                ''' the schema.name strings built here.
                ''' </summary>
                Friend Shared Function Dependencies() As String
                    Dim sql As String
                    ' Any object with a column of a user-defined type gets a hard edge to that
                    ' type, tagged 'UDT'.
                    sql = "SELECT  object_schema_name(o.object_id) + '.' + o.name AS EntityName, o.type AS EntityType, 'hard' AS DependencyType, ty.name AS TheReferredEntity, 'UDT' AS TheReferredType " & vbCrLf
                    sql &= "FROM sys.objects o" & vbCrLf
                    sql &= "INNER JOIN sys.columns AS c ON c.object_ID = o.object_id " & vbCrLf
                    sql &= "INNER JOIN sys.types ty ON ty.user_type_id = c.user_type_id " & vbCrLf
                    sql &= "WHERE is_user_defined = 1 " & vbCrLf
                    sql &= "UNION ALL " & vbCrLf
                    ' Columns of a user-defined table type hang off type_table_object_id, so the
                    ' table type is named through that id and tagged 'UDTT'.
                    sql &= "SELECT  object_schema_name(tt.type_table_object_id) + '.' + tt.name, 'UDTT', 'hard', ty.name, 'UDT' " & vbCrLf
                    sql &= "FROM sys.table_types tt " & vbCrLf
                    sql &= "INNER JOIN sys.columns AS c ON c.object_id = tt.type_table_object_id " & vbCrLf
                    sql &= "INNER JOIN sys.types ty ON ty.user_type_id = c.user_type_id " & vbCrLf
                    sql &= "WHERE ty.is_user_defined = 1 " & vbCrLf
                    sql &= "UNION ALL " & vbCrLf
                    ' Triggers point to the object they are attached to through parent_object_id.
                    sql &= "SELECT  object_schema_name(o.object_id) + '.' + o.name, o.type, 'hard', object_schema_name(t.object_id) + '.' + t.name, t.type " & vbCrLf
                    sql &= "FROM sys.objects t " & vbCrLf
                    sql &= "INNER JOIN sys.objects AS o ON o.parent_object_id = t.object_id " & vbCrLf
                    sql &= "WHERE o.type = 'TR' " & vbCrLf
                    sql &= "UNION ALL " & vbCrLf
                    ' Stand-alone default objects (parent_object_id = 0) bound to a column give
                    ' the owning table, tagged 'U', an edge to the default.
                    sql &= "SELECT  object_schema_name(clmns.object_id) + '.' + object_name(clmns.object_id), 'U', 'hard', object_schema_name(o.object_id) + '.' + o.name, o.type " & vbCrLf
                    sql &= "FROM sys.objects o " & vbCrLf
                    sql &= "INNER JOIN sys.columns AS clmns ON clmns.default_object_id = o.object_id " & vbCrLf
                    sql &= "WHERE o.parent_object_id = 0 " & vbCrLf
                    sql &= "UNION ALL " & vbCrLf
                    sql &= "SELECT  types.name, 'UDT', 'hard', object_schema_name(o.object_id) + '.' + o.name, o.type " & vbCrLf
                    sql &= "FROM sys.objects o " & vbCrLf
                    sql &= "INNER JOIN sys.types AS types ON types.default_object_id = o.object_id " & vbCrLf
                    sql &= "WHERE o.parent_object_id = 0 " & vbCrLf
                    sql &= "UNION ALL " & vbCrLf
                    ' Rule objects bound to columns, and in the next branch to types, are found
                    ' through rule_object_id, with no parent filter.
                    sql &= "SELECT  object_schema_name(clmns.object_id) + '.' + object_name(clmns.object_id), 'U', 'hard', object_schema_name(o.object_id) + '.' + o.name, o.type " & vbCrLf
                    sql &= "FROM sys.objects o " & vbCrLf
                    sql &= "INNER JOIN sys.columns AS clmns ON clmns.rule_object_id = o.object_id " & vbCrLf
                    sql &= "UNION ALL " & vbCrLf
                    sql &= "SELECT  types.name, 'UDT', 'hard', object_schema_name(o.object_id) + '.' + o.name, o.type " & vbCrLf
                    sql &= "FROM sys.objects o " & vbCrLf
                    sql &= "INNER JOIN sys.types AS types ON types.rule_object_id = o.object_id " & vbCrLf
                    sql &= "UNION ALL " & vbCrLf
                    ' Columns typed against an XML schema collection link their owner to it as
                    ' 'XMLC'. The next two branches do the same for table-type columns and module
                    ' parameters.
                    sql &= "SELECT  object_schema_name(clmns.object_id) + '.' + object_name(clmns.object_id), 'U', 'hard', xml_schema_collections.name, 'XMLC' " & vbCrLf
                    sql &= "FROM sys.columns clmns " & vbCrLf
                    sql &= "INNER JOIN sys.xml_schema_collections ON xml_schema_collections.xml_collection_id = clmns.xml_collection_id " & vbCrLf
                    sql &= "UNION ALL " & vbCrLf
                    sql &= "SELECT  object_schema_name(clmns.object_id) + '.' + object_name(clmns.object_id), 'UDTT', 'hard', xml_schema_collections.name, 'XMLC' " & vbCrLf
                    sql &= "FROM sys.columns AS clmns " & vbCrLf
                    sql &= "INNER JOIN sys.table_types AS tt ON tt.type_table_object_id = clmns.object_id " & vbCrLf
                    sql &= "INNER JOIN sys.xml_schema_collections ON xml_schema_collections.xml_collection_id = clmns.xml_collection_id " & vbCrLf
                    sql &= "UNION ALL " & vbCrLf
                    sql &= "SELECT  object_schema_name(params.object_id) + '.' + o.name, o.type, 'hard', xml_schema_collections.name, 'XMLC' " & vbCrLf
                    sql &= "FROM sys.parameters AS params " & vbCrLf
                    sql &= "INNER JOIN sys.xml_schema_collections ON xml_schema_collections.xml_collection_id = params.xml_collection_id " & vbCrLf
                    sql &= "INNER JOIN sys.objects o ON o.object_id = params.object_id " & vbCrLf
                    sql &= "UNION ALL " & vbCrLf
                    ' The table holding a foreign key refers to the table it references. The
                    ' referred type is fixed as 'U'.
                    sql &= "SELECT  object_schema_name(tbl.object_id) + '.' + tbl.name, tbl.type, 'hard', object_schema_name(referenced_object_id) + '.' + object_name(referenced_object_id), 'U' " & vbCrLf
                    sql &= "FROM sys.foreign_keys AS fk " & vbCrLf
                    sql &= "INNER JOIN sys.tables AS tbl ON tbl.object_id = fk.parent_object_id " & vbCrLf
                    sql &= "UNION ALL " & vbCrLf
                    ' A parameter of a user-defined type makes its procedure or function depend on
                    ' that type.
                    sql &= "SELECT  object_schema_name(params.object_id) + '.' + o.name, o.type, 'hard', types.name, 'UDT' " & vbCrLf
                    sql &= "FROM sys.parameters AS params " & vbCrLf
                    sql &= "INNER JOIN sys.types ON types.user_type_id = params.user_type_id " & vbCrLf
                    sql &= "INNER JOIN sys.objects o ON o.object_id = params.object_id " & vbCrLf
                    sql &= "WHERE is_user_defined <> 0 " & vbCrLf
                    sql &= "UNION ALL " & vbCrLf
                    ' This branch ties a partitioned object to its partition scheme, and the next
                    ' ties the scheme to its function. The join to sys.partitions can repeat a row
                    ' once per partition. UNION ALL keeps those repeats, and the DISTINCT in
                    ' It_Depends' walk collapses them.
                    sql &= "SELECT  object_schema_name(o.object_id) + '.' + o.name, o.type, 'hard', ps.name, 'PS' " & vbCrLf
                    sql &= "FROM sys.indexes AS idx " & vbCrLf
                    sql &= "INNER JOIN sys.partitions p ON idx.object_id = p.object_id AND idx.index_id = p.index_id " & vbCrLf
                    sql &= "INNER JOIN sys.partition_schemes ps ON idx.data_space_id = ps.data_space_id " & vbCrLf
                    sql &= "INNER JOIN sys.objects AS o ON o.object_id = idx.object_id " & vbCrLf
                    sql &= "UNION ALL " & vbCrLf
                    sql &= "SELECT  ps.name, 'PS', 'hard', pf.name, 'PF' " & vbCrLf
                    sql &= "FROM sys.partition_schemes ps " & vbCrLf
                    sql &= "INNER JOIN sys.partition_functions AS pf ON ps.function_id = pf.function_id " & vbCrLf
                    sql &= "UNION ALL " & vbCrLf
                    sql &= "SELECT  pg.name, 'PG', 'hard', object_schema_name(o.object_id) + '.' + o.name, o.type " & vbCrLf
                    sql &= "FROM sys.objects o " & vbCrLf
                    sql &= "INNER JOIN sys.plan_guides AS pg ON pg.scope_object_id = o.object_id " & vbCrLf
                    sql &= "UNION ALL " & vbCrLf
                    ' object_id() resolves the synonym target in the current database. A target it
                    ' cannot resolve gives NULL, and the inner join drops the synonym.
                    sql &= "SELECT  s.name, 'SYN', 'hard', object_schema_name(o.object_id) + '.' + o.name, o.type " & vbCrLf
                    sql &= "FROM sys.objects o " & vbCrLf
                    sql &= "INNER JOIN sys.synonyms AS s ON object_id(s.base_object_name) = o.object_id " & vbCrLf
                    sql &= "UNION ALL " & vbCrLf
                    sql &= "SELECT  s.name, 'SYN', 'hard', object_schema_name(o.object_id) + '.' + o.name, o.type " & vbCrLf
                    sql &= "FROM sys.objects o " & vbCrLf
                    sql &= "INNER JOIN sys.sequences AS s ON s.user_type_id = o.object_id " & vbCrLf
                    sql &= "UNION ALL " & vbCrLf
                    ' Class 1 on both sides limits this branch to object-to-object references, and
                    ' the inner joins drop references to objects missing from sys.objects.
                    ' COALESCE keeps the name when the schema part is NULL, which would otherwise
                    ' turn the whole concatenation NULL.
                    sql &= "SELECT DISTINCT " & vbCrLf
                    sql &= "COALESCE(OBJECT_SCHEMA_NAME(Referencing_ID) + '.', '') + OBJECT_NAME(Referencing_ID), referencer.type, 'soft', COALESCE(referenced_schema_name + '.', '') + " & vbCrLf
                    sql &= "COALESCE(referenced_entity_name, ''), " & vbCrLf
                    sql &= "referenced.type " & vbCrLf
                    sql &= "FROM sys.sql_expression_dependencies " & vbCrLf
                    sql &= "INNER JOIN sys.objects referencer ON referencing_id = referencer.object_ID " & vbCrLf
                    sql &= "INNER JOIN sys.objects referenced ON referenced_id = referenced.object_ID " & vbCrLf
                    ' Referencers are limited to views, table-valued and scalar functions,
                    ' procedures, triggers and user tables.
                    sql &= "WHERE referencing_Class = 1 AND referenced_class = 1 AND referencer.type IN ( 'v', 'tf', 'fn', 'p', 'tr', 'u' ) " & vbCrLf
                    Return sql
                End Function

                Friend Shared Function It_Depends() As String
                    Dim it_deps, sql As String
                    it_deps = "CREATE FUNCTION dbo.It_Depends (@ObjectName Varchar(200), @ObjectsOnWhichItDepends bit)" & vbCrLf
                    it_deps &= "RETURNS @References TABLE ( " & vbCrLf
                    it_deps &= "ThePath VARCHAR(MAX), " & vbCrLf
                    it_deps &= "TheFullEntityName VARCHAR(200), " & vbCrLf
                    it_deps &= "TheType VARCHAR(20), " & vbCrLf
                    it_deps &= "iteration INT ) " & vbCrLf
                    it_deps &= "AS " & vbCrLf
                    it_deps &= "BEGIN " & vbCrLf
                    it_deps &= "DECLARE   @DatabaseDependencies TABLE ( " & vbCrLf
                    it_deps &= "EntityName VARCHAR(200), " & vbCrLf
                    ' These widths must hold the Dependencies values: 'hard' and 'soft' fill
                    ' CHAR(4), and codes such as 'UDTT' and 'XMLC' fit CHAR(5).
                    it_deps &= "EntityType CHAR(5), " & vbCrLf
                    it_deps &= "DependencyType CHAR(4), " & vbCrLf
                    it_deps &= "TheReferredEntity VARCHAR(200), " & vbCrLf
                    it_deps &= "TheReferredType CHAR(5) )  " & vbCrLf
                    it_deps &= "INSERT  INTO @DatabaseDependencies ( EntityName, EntityType, DependencyType, TheReferredEntity, TheReferredType ) " & vbCrLf

                    sql = ""
                    sql = Scripts.Dependencies
                    ' The Dependencies query becomes the SELECT feeding the INSERT above, so the
                    ' two column lists must stay aligned.
                    it_deps &= sql & vbCrLf

                    it_deps &= "DECLARE @RowCount INT " & vbCrLf
                    it_deps &= "DECLARE @ii INT " & vbCrLf
                    it_deps &= "INSERT  INTO @References ( ThePath, TheFullEntityName, theType, iteration ) " & vbCrLf
                    it_deps &= "SELECT  coalesce(object_schema_name(object_ID) + '.', '') + name, coalesce(object_schema_name(object_ID) + '.', '') + name, type, 1 " & vbCrLf
                    it_deps &= "FROM    sys.objects WHERE name LIKE @ObjectName " & vbCrLf
                    ' @@ROWCOUNT is read right after the seed INSERT. If nothing matched,
                    ' @rowcount is 0, neither loop runs, and the function returns an empty table.
                    it_deps &= "SELECT  @rowcount = @@ROWCOUNT, @ii = 2 " & vbCrLf
                    ' Each WHILE with its BEGIN…END body is a single statement, so the ELSE pairs
                    ' with this IF. A non-zero flag walks outward to what the object refers to,
                    ' and zero walks to the objects that refer to it.
                    it_deps &= "IF @ObjectsOnWhichItDepends<>0 " & vbCrLf
                    ' Each pass joins only the rows added by the previous pass (iteration = @ii -
                    ' 1), so the walk is breadth-first. It stops when a pass adds nothing, or
                    ' after the pass with @ii = 19. Example: @ObjectName 'Orders' seeds
                    ' 'dbo.Orders' at iteration 1. A foreign key from dbo.Orders to dbo.Customers
                    ' then adds path 'dbo.Orders/dbo.Customers' at iteration 2.
                    it_deps &= "WHILE @ii < 20 AND @rowcount > 0 " & vbCrLf
                    it_deps &= "BEGIN " & vbCrLf
                    it_deps &= "INSERT  INTO @References ( ThePath, TheFullEntityName, theType, iteration ) " & vbCrLf
                    it_deps &= "SELECT DISTINCT " & vbCrLf
                    it_deps &= "ThePath + '/' + TheReferredEntity, TheReferredEntity, TheReferredType, @ii " & vbCrLf
                    it_deps &= "FROM    @DatabaseDependencies DatabaseDependencies " & vbCrLf
                    it_deps &= "INNER JOIN @References previousReferences " & vbCrLf
                    it_deps &= "ON previousReferences.TheFullEntityName = EntityName  " & vbCrLf
                    it_deps &= "AND previousReferences.iteration = @ii - 1 " & vbCrLf
                    it_deps &= "WHERE TheReferredEntity<>EntityName " & vbCrLf
                    ' Excluding entities already in @References stops cycles from revisiting
                    ' anything found in an earlier pass.
                    it_deps &= "AND TheReferredEntity NOT IN (SELECT TheFullEntityName FROM @References) " & vbCrLf
                    it_deps &= "SELECT  @rowcount = @@rowcount " & vbCrLf
                    it_deps &= "SELECT  @ii = @ii + 1 " & vbCrLf
                    it_deps &= "END " & vbCrLf
                    it_deps &= "ELSE " & vbCrLf
                    it_deps &= "WHILE @ii < 20 AND @rowcount > 0 " & vbCrLf
                    it_deps &= "BEGIN " & vbCrLf
                    it_deps &= "INSERT  INTO @References ( ThePath, TheFullEntityName, theType, iteration ) " & vbCrLf
                    it_deps &= "SELECT DISTINCT " & vbCrLf
                    ' Reverse walk: the previous level is matched on TheReferredEntity and the
                    ' referencing EntityName is added, so the result lists dependents.
                    it_deps &= "ThePath + '/' + EntityName, EntityName, EntityType, @ii " & vbCrLf
                    it_deps &= "FROM    @DatabaseDependencies DatabaseDependencies " & vbCrLf
                    it_deps &= "INNER JOIN @References previousReferences " & vbCrLf
                    it_deps &= "ON previousReferences.TheFullEntityName = TheReferredEntity " & vbCrLf
                    it_deps &= "AND previousReferences.iteration = @ii - 1 " & vbCrLf
                    it_deps &= "WHERE TheReferredEntity<>EntityName " & vbCrLf
                    it_deps &= "AND EntityName NOT IN (SELECT TheFullEntityName FROM @References) " & vbCrLf
                    it_deps &= "SELECT  @rowcount = @@rowcount " & vbCrLf
                    it_deps &= "SELECT  @ii = @ii + 1 " & vbCrLf
                    it_deps &= "END " & vbCrLf
                    it_deps &= "RETURN " & vbCrLf
                    it_deps &= "END " & vbCrLf

                    Return it_deps
                End Function

            End Class
#End Region

            ''' <summary>
            ''' Objects are matched only by name. Schema is returned but plays no part in the join.
            ''' </summary>
            Public NotInheritable Class TwoDBs
                Public Shared Function MatchDbCollate(ByVal sourceDb$, ByVal tergetDb As String) As Boolean
                    Return oSQL.DDL.MatchDbCollate(sourceDb, tergetDb)
                End Function

                ''' <summary>
                ''' Builds and runs a query over db.sys.objects (alias a) joined to db2.sys.objects
                ''' (alias b) on name. joinTyp picks the join, and the three 'Missing' variants
                ''' reuse the outer joins with IS NULL filters added below, which turns them into
                ''' anti-joins. An empty typ excludes 'S', 'TT', 'IT' and 'SQ' objects; '*' returns
                ''' all of a's columns with no type filter; any other value is matched against
                ''' a.type.
                ''' </summary>
                Private Shared Function GetObjectsAsTable(ByVal db As String, ByVal db2 As String, ByVal joinTyp As eSqlJoin, Optional ByVal typ As String = "", Optional bDefaultCollate As Boolean = False) As DataTable
                    Dim sql As String

                    sql = "SELECT OBJECT_NAME(a.object_id) AS object_nm, OBJECT_NAME(a.parent_object_id) AS table_nm, SCHEMA_NAME(a.schema_id) AS SchemaNm, " & vbCrLf
                    sql &= "OBJECT_NAME(b.object_id) AS object_nm2, OBJECT_NAME(b.parent_object_id) AS table_nm2, SCHEMA_NAME(b.schema_id) AS SchemaNm2, " & vbCrLf
                    If typ = "*" Then sql &= "a.* " & vbCrLf Else sql &= "a.name, a.type " & vbCrLf

                    ' db is inserted unquoted as the database part of a three-part name.
                    sql &= "FROM " & db & ".sys.objects AS a " & vbCrLf

                    If joinTyp = eSqlJoin.SourceAllTargetMatches Then  'left outer
                        ' COLLATE DATABASE_DEFAULT on both sides makes the comparison use the
                        ' current database's collation. This avoids the collation-conflict error
                        ' raised when the two name columns differ in collation.
                        If (bDefaultCollate) Then
                            sql &= "LEFT JOIN " & db2 & ".sys.objects b ON  a.name COLLATE DATABASE_DEFAULT = b.name COLLATE DATABASE_DEFAULT " & vbCrLf
                        Else
                            sql &= "LEFT JOIN " & db2 & ".sys.objects b ON  a.name = b.name " & vbCrLf
                        End If

                    ElseIf joinTyp = eSqlJoin.TargetMissingsOnly Then ' anti left outer
                        If (bDefaultCollate) Then
                            sql &= "LEFT JOIN " & db2 & ".sys.objects b ON  a.name COLLATE DATABASE_DEFAULT = b.name COLLATE DATABASE_DEFAULT " & vbCrLf
                        Else
                            sql &= "LEFT JOIN " & db2 & ".sys.objects b ON  a.name = b.name " & vbCrLf
                        End If
                    ElseIf joinTyp = eSqlJoin.TargetAllSourceMatches Then ' right outer
                        If (bDefaultCollate) Then
                            sql &= "RIGHT JOIN " & db2 & ".sys.objects b ON a.name COLLATE DATABASE_DEFAULT = b.name COLLATE DATABASE_DEFAULT " & vbCrLf
                        Else
                            sql &= "RIGHT JOIN " & db2 & ".sys.objects b ON a.name = b.name " & vbCrLf
                        End If
                    ElseIf joinTyp = eSqlJoin.SourceMissingsOnly Then  'anti right outer
                        If (bDefaultCollate) Then
                            sql &= "RIGHT JOIN " & db2 & ".sys.objects b ON  a.name COLLATE DATABASE_DEFAULT = b.name COLLATE DATABASE_DEFAULT " & vbCrLf
                        Else
                            sql &= "RIGHT JOIN " & db2 & ".sys.objects b ON  a.name = b.name " & vbCrLf
                        End If
                    ElseIf joinTyp = eSqlJoin.BothMatchingsOnly Then  'inner
                        If (bDefaultCollate) Then
                            sql &= "INNER JOIN " & db2 & ".sys.objects b ON  a.name COLLATE DATABASE_DEFAULT = b.name COLLATE DATABASE_DEFAULT " & vbCrLf
                        Else
                            sql &= "INNER JOIN " & db2 & ".sys.objects b ON  a.name = b.name " & vbCrLf
                        End If
                    ElseIf joinTyp = eSqlJoin.BothMissingsOnly Then 'full outer -inner
                        If (bDefaultCollate) Then
                            sql &= "FULL OUTER JOIN " & db2 & ".sys.objects b ON  a.name COLLATE DATABASE_DEFAULT = b.name COLLATE DATABASE_DEFAULT " & vbCrLf
                        Else
                            sql &= "FULL OUTER JOIN " & db2 & ".sys.objects b ON  a.name = b.name " & vbCrLf
                        End If
                    ElseIf joinTyp = eSqlJoin.BothCombinedAll Then  'full outer
                        If (bDefaultCollate) Then
                            sql &= "FULL OUTER JOIN " & db2 & ".sys.objects b ON  a.name COLLATE DATABASE_DEFAULT = b.name COLLATE DATABASE_DEFAULT " & vbCrLf
                        Else
                            sql &= "FULL OUTER JOIN " & db2 & ".sys.objects b ON  a.name = b.name " & vbCrLf
                        End If
                    End If

                    If String.IsNullOrEmpty(typ) Then
                        ' COALESCE(a.type, b.type) lets rows with no a side, from right or full
                        ' joins, still be filtered by b's type. Example: a view only in db2 under
                        ' SourceMissingsOnly has a.type NULL and b.type 'V', so it passes, and
                        ' a.name IS NULL then keeps it.
                        sql &= "WHERE NOT COALESCE(a.type, b.type) IN ('S','TT','IT','SQ') " & vbCrLf
                        If joinTyp = eSqlJoin.TargetMissingsOnly Then ' anti left outer
                            sql &= "AND b.name IS NULL " & vbCrLf
                        ElseIf joinTyp = eSqlJoin.SourceMissingsOnly Then
                            sql &= "AND a.name IS NULL " & vbCrLf
                        ElseIf joinTyp = eSqlJoin.BothMissingsOnly Then
                            sql &= "AND (a.name IS NULL OR b.name IS NULL) " & vbCrLf
                        End If
                        ' Rows with no a side have a NULL a.type and sort first.
                        sql &= "ORDER BY a.type "
                    ElseIf typ = "*" Then
                        If joinTyp = eSqlJoin.TargetMissingsOnly Then ' anti left outer
                            sql &= "WHERE b.name IS NULL " & vbCrLf
                        ElseIf joinTyp = eSqlJoin.SourceMissingsOnly Then
                            sql &= "WHERE a.name IS NULL " & vbCrLf
                        ElseIf joinTyp = eSqlJoin.BothMissingsOnly Then
                            sql &= "WHERE (a.name IS NULL OR b.name IS NULL) " & vbCrLf
                        End If
                    Else
                        sql &= "WHERE a.type =" & oLIB.Strings.ToSave(typ)
                        If joinTyp = eSqlJoin.TargetMissingsOnly Then ' anti left outer
                            sql &= "AND b.name IS NULL " & vbCrLf
                        ElseIf joinTyp = eSqlJoin.SourceMissingsOnly Then  ' anti right outer
                            sql &= "AND a.name IS NULL " & vbCrLf
                        ElseIf joinTyp = eSqlJoin.BothMissingsOnly Then 'full outer -inner
                            sql &= "AND (a.name IS NULL OR b.name IS NULL) " & vbCrLf
                        End If
                    End If
                    ' The connection is built for db, so db2 is reached only through the
                    ' three-part names in the text.
                    Return MetaData.GetTable(sql, ConnStringOfAnyBusiness(db))
                End Function

                ''' <summary>
                ''' Same arguments and filters as GetObjectsAsTable, with the result wrapped in a
                ''' new BindingSource for direct form binding.
                ''' </summary>
                Friend Shared Function ObjectList(ByVal db As String, ByVal db2 As String, ByVal joinTyp As eSqlJoin, Optional ByVal typ As String = "", Optional bDefaultCollate As Boolean = False) As BindingSource
                    Dim dt As DataTable = GetObjectsAsTable(db, db2, joinTyp, typ, bDefaultCollate)
                    Dim bind As New System.Windows.Forms.BindingSource
                    bind.DataSource = dt
                    Return bind
                End Function

                ''' <summary>
                ''' Stacks two parts with UNION ALL. The first holds objects in db with no
                ''' same-named object in db2 (is_absent = 1). The second holds names present in both
                ''' (is_absent = 0), with columns taken from the db2 side. The name match is plain
                ''' equality with no COLLATE option. For a given typ both halves project the same
                ''' column list, which UNION ALL requires.
                ''' </summary>
                Friend Shared Function ObjectListAbsentPresent(ByVal db As String, ByVal db2 As String, Optional ByVal typ As String = "") As BindingSource
                    Dim sql$ = ""
                    sql = "SELECT SCHEMA_NAME(a.schema_id) AS SchemaNm, " & vbCrLf
                    sql &= "1 AS is_absent,  " & vbCrLf
                    If typ = "*" Then
                        sql &= "a.* " & vbCrLf
                    Else
                        sql &= "a.name, a.type " & vbCrLf
                    End If
                    sql &= "FROM " & db & ".sys.objects AS a " & vbCrLf
                    sql &= "LEFT JOIN " & db2 & ".sys.objects b ON  a.name = b.name " & vbCrLf

                    If String.IsNullOrEmpty(typ) Then
                        ' With an empty typ this type exclusion applies to the first half only.
                        ' The second half has no WHERE.
                        sql &= "WHERE NOT a.type IN ('S','TT','IT','SQ') " & vbCrLf
                        sql &= "AND b.name IS NULL " & vbCrLf
                    ElseIf typ = "*" Then
                        sql &= "WHERE b.name IS NULL " & vbCrLf
                    Else
                        sql &= "WHERE b.name IS NULL AND a.type =" & oLIB.Strings.ToSave(typ) & vbCrLf
                    End If

                    sql &= vbCrLf + "UNION ALL" + vbCrLf + vbCrLf
                    sql &= "SELECT SCHEMA_NAME(b.schema_id) AS SchemaNm, " & vbCrLf
                    sql &= "0 AS is_absent, " & vbCrLf
                    If typ = "*" Then
                        sql &= "b.* " & vbCrLf
                    Else
                        sql &= "b.name, b.type " & vbCrLf
                    End If
                    sql &= "FROM " & db & ".sys.objects AS a " & vbCrLf
                    sql &= "INNER JOIN " & db2 & ".sys.objects b ON  a.name = b.name " & vbCrLf

                    If String.IsNullOrEmpty(typ) Then
                    ElseIf typ = "*" Then
                    Else
                        ' For a specific typ the present half filters on a.type, the db side.
                        sql &= "WHERE a.type =" & oLIB.Strings.ToSave(typ) & vbCrLf
                    End If

                    Dim dt As DataTable = MetaData.GetTable(sql, ConnStringOfAnyBusiness(db))

                    Dim bind As New System.Windows.Forms.BindingSource
                    bind.DataSource = dt
                    Return bind
                End Function

            End Class

            Private Enum eTyp As Integer
                Table = 0
                View = 1
                PK = 3
                DF = 4
                FK = 5
                TR = 6
            End Enum

            ''' <summary>
            ''' The values line up with the referential action codes in sys.foreign_keys: 0 no
            ''' action, 1 cascade, 2 set null, 3 set default.
            ''' </summary>
            Private Enum eUDTyp As Integer
                NoAction = 0
                Cascade = 1
                SetNull = 2
                SetDefault = 3
            End Enum
        End Class
    End Class
End Class
End Namespace
