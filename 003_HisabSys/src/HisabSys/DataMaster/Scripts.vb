' Generates T-SQL text for rebuilding or aligning table structure, without running it.
' CreateTablesAll turns per-column structure rows into CREATE TABLE statements with their primary
' keys, and CreateTable narrows it to one table. ColumnsAlter compares one table between a source
' and a target database and emits ALTER TABLE statements for changed types, nullability, defaults
' and absent columns. It uses DefaValueDropSingle to clear a target default before adding a new
' one. DefaValueAdd rebuilds the ADD CONSTRAINT statement of an existing default from the catalog
' views.
Namespace HisabSys.DataMaster
Partial Public NotInheritable Class oSQL
    Partial Public NotInheritable Class DDL
        Partial Public NotInheritable Class MetaData
            Partial Public NotInheritable Class Scripts
                ''' <summary>
                ''' Each structure row carries table_nm, dj_type (the column definition) and DF (its
                ''' default clause, possibly empty). Statements are joined by a blank line, and any
                ''' exception ends the build and returns what was assembled so far, which may be
                ''' empty.
                ''' </summary>
                Public Shared Function CreateTablesAll(ByVal db As String,
                                          Optional ByVal tblNm As String = "",
                                          Optional ByVal bNoCollate As Boolean = True) As String
                    Dim _script As String = ""
                    Dim _createQuery As String = ""
                    Dim bTblNm As Boolean = Not String.IsNullOrEmpty(tblNm)

                    Try
                        Dim _bs As BindingSource = oSQL.DDL.MetaData.GetAsBs.TableStructureListAll(db, tblNm, bNoCollate)
                        ' Seeding tblNm with the first row's table keeps that first row from being
                        ' seen as a table change, so no empty CREATE TABLE is emitted at the
                        ' start.
                        If _bs.Count > 0 Then tblNm = _bs.Item(0).Item("table_nm").ToString()
                        Dim i As Integer = 0
                        For Each _rv As DataRowView In _bs
                            ' With a table name given, every row belongs to that table and its
                            ' statement is written once the row counter reaches the row count.
                            If bTblNm Then
                                _script += IIf(String.IsNullOrEmpty(_script), "", ", " & vbCrLf) & _rv("dj_type").ToString()
                                Dim _tmpStr As String = ""
                                _tmpStr = _rv("DF").ToString()
                                If Not String.IsNullOrEmpty(_tmpStr) Then
                                    _script &= " " & _tmpStr
                                End If
                                i += 1
                                ' On the last row, for example the third of three, i equals
                                ' _bs.Count and the accumulated columns plus the primary key form
                                ' the statement.
                                If _bs.Count = i Then
                                    '   this is end of column for the table
                                    Dim _PK As String = ""
                                    _PK = oSQL.DDL.MetaData.Definitions.PrimaryKeyConstraint(tblNm, db)

                                    _createQuery += IIf(_createQuery.Length > 0, vbCrLf & vbCrLf, "") & _
                                        "CREATE TABLE [dbo].[" & tblNm & "] " & vbCrLf & _
                                        "(" & vbCrLf & _
                                        _script & _
                                        IIf(String.IsNullOrEmpty(_PK), "", ",  ") & vbCrLf & _
                                        _PK & vbCrLf & _
                                        ")"
                                    '   start again
                                    _script = _rv("dj_type").ToString()
                                    _tmpStr = ""
                                    _tmpStr = _rv("DF").ToString()
                                    If Not String.IsNullOrEmpty(_tmpStr) Then
                                        _script &= " " & _tmpStr
                                    End If
                                End If
                            Else
                                ' Rows must arrive grouped by table_nm, because a change of name
                                ' closes the previous table. For rows A.c1, A.c2, B.c1, the third
                                ' row emits CREATE TABLE A with c1 and c2, then restarts the
                                ' column list with B.c1.
                                If tblNm <> _rv("table_nm").ToString() Then
                                    '   Encountered a new table in the loop
                                    '   End the last table
                                    Dim _PK As String = ""
                                    _PK = oSQL.DDL.MetaData.Definitions.PrimaryKeyConstraint(tblNm, db)

                                    ' The comma before the key clause is added only when
                                    ' PrimaryKeyConstraint returns text, so a table without a key
                                    ' ends with its last column.
                                    _createQuery += IIf(_createQuery.Length > 0, vbCrLf & vbCrLf, "") & _
                                        "CREATE TABLE [dbo].[" & tblNm & "] " & vbCrLf & _
                                        "(" & vbCrLf & _
                                        _script & _
                                        IIf(String.IsNullOrEmpty(_PK), "", ", ") & vbCrLf & _
                                        _PK & vbCrLf & _
                                        ")"

                                    '   Start new table
                                    _script = _rv("dj_type").ToString()
                                    Dim _tmpStr As String = ""
                                    _tmpStr = _rv("DF").ToString()
                                    If Not String.IsNullOrEmpty(_tmpStr) Then
                                        _script &= " " & _tmpStr
                                    End If
                                    tblNm = _rv("table_nm").ToString()
                                Else
                                    '   still add in the same Table
                                    _script += IIf(String.IsNullOrEmpty(_script), "", ", " & vbCrLf) & _rv("dj_type").ToString()
                                    Dim _tmpStr As String = ""
                                    _tmpStr = _rv("DF").ToString()
                                    If Not String.IsNullOrEmpty(_tmpStr) Then
                                        _script &= " " & _tmpStr
                                    End If
                                End If
                            End If
                        Next
                        '   End the last table
                        If Not bTblNm AndAlso Not String.IsNullOrEmpty(_script) Then
                            ' In the multi-table case the last table never meets a name change, so
                            ' it is closed here; the single-table case already closed it inside
                            ' the loop.
                            Dim _lastPK As String = oSQL.DDL.MetaData.Definitions.PrimaryKeyConstraint(tblNm, db)
                            _createQuery += IIf(_createQuery.Length > 0, vbCrLf & vbCrLf, "") & _
                                "CREATE TABLE [dbo].[" & tblNm & "] " & vbCrLf & _
                                "(" & vbCrLf & _
                                _script & _
                                IIf(String.IsNullOrEmpty(_lastPK), "", ", ") & vbCrLf & _
                                _lastPK & vbCrLf & _
                                ")"
                        End If
                    Catch ex As Exception
                    End Try

                    Return _createQuery
                End Function
                ''' <summary>
                ''' Same as CreateTablesAll for one table, with the table name taking the first
                ''' parameter.
                ''' </summary>
                Public Shared Function CreateTable(ByVal tblNm As String, ByVal db As String, Optional ByVal bNoCollate As Boolean = True) As String
                    Return CreateTablesAll(db, tblNm, bNoCollate)
                End Function
                ''' <summary>
                ''' Returns an empty string when DFGetName finds no default on the column, or when
                ''' the definition lookup fails or comes back empty. For example, a default named
                ''' DF_x with definition ((0)) on column qty gives ALTER TABLE [dbo].[tbl] ADD
                ''' CONSTRAINT [DF_x] DEFAULT ((0)) FOR [qty], followed by a blank line.
                ''' </summary>
                Friend Shared Function DefaValueAdd(
                                      ByVal tbl As String,
                                      ByVal fld As String,
                                      ByVal db As String) As String
                    Dim _dfName As String = oSQL.DDL.MetaData.Definitions.DFGetName(tbl, fld, db)
                    Dim _query As String = ""
                    If Not String.IsNullOrEmpty(_dfName) Then
                        Dim _squery As String = "SELECT i.definition " & vbCrLf
                        _squery &= "FROM sys.default_constraints AS i " & vbCrLf
                        ' The definition is read from sys.default_constraints by parent table name
                        ' and constraint name, both passed through oLIB.Strings.ToSave before
                        ' being placed in the query.
                        _squery &= "WHERE OBJECT_NAME(i.parent_object_id)=" & oLIB.Strings.ToSave(tbl) & " AND i.name IS NOT NULL AND i.type='D' AND i.name = " & oLIB.Strings.ToSave(_dfName)
                        Dim _tmp As String = ""
                        Try
                            _tmp = CStr(oSQL.Run.GetValue(_squery, oSQL.ConnStringOfAnyBusiness(db)))
                        Catch ex As Exception
                        End Try
                        If Not String.IsNullOrEmpty(_tmp) Then
                            _query = "ALTER TABLE [dbo].[" & tbl & "] " & vbCrLf
                            _query &= "ADD CONSTRAINT [" & _dfName.ToString() & "] DEFAULT " & _tmp.ToString()
                            _query &= " FOR [" & fld.ToString() & "] " & vbCrLf & vbCrLf
                        End If
                    End If
                    Return _query
                End Function
                ''' <summary>
                ''' Builds the DROP CONSTRAINT for the column's current default in db, or returns an
                ''' empty string when it has none; ColumnsAlter calls it on the target before adding
                ''' the source default.
                ''' </summary>
                Friend Shared Function DefaValueDropSingle(
                                               ByVal tbl As String,
                                               ByVal fld As String,
                                               ByVal db As String) As String
                    Dim _dfName As String = oSQL.DDL.MetaData.Definitions.DFGetName(tbl, fld, db)
                    Dim _query As String = ""
                    If Not String.IsNullOrEmpty(_dfName) Then
                        _query &= "ALTER TABLE [dbo].[" & tbl & "] " & vbCrLf
                        _query &= "DROP CONSTRAINT [" & _dfName.ToString() & "] "
                    End If
                    Return _query
                End Function
                ''' <summary>
                ''' Only columns present in the source are visited, so columns found only in the
                ''' target are left alone. Returns an empty string unless both databases exist and
                ''' the table exists in both. Every statement is placed on its own line, with no
                ''' batch separators.
                ''' </summary>
                Public Shared Function ColumnsAlter(ByVal tblNm As String, ByVal db As String, ByVal db2 As String, Optional ByVal n As Integer = 0) As String
                    Dim columns As String = ""

                    Dim _tblnm As String = tblNm
                    If Not String.IsNullOrEmpty(_tblnm) Then
                        If oSQL.IsDatabaseExist5(db) AndAlso oSQL.IsDatabaseExist5(db2) Then
                            Dim tblCon As String = oSQL.ConnStringOfAnyBusiness(db),
                                tblCon2 As String = oSQL.ConnStringOfAnyBusiness(db2)
                            Dim fxAdd As String = ""
                            If oSQL.IsTableExist5(_tblnm, tblCon) AndAlso oSQL.IsTableExist5(_tblnm, tblCon2) Then
                                Dim _bs As New BindingSource, _bs2 As New BindingSource
                                _bs.DataSource = oSQL.DDL.MetaData.GetAsBs.TableStructureList(_tblnm, db, True)
                                _bs2.DataSource = oSQL.DDL.MetaData.GetAsBs.TableStructureList(_tblnm, db2, True)
                                For Each rv As DataRowView In _bs
                                    Dim _scriptalter As String = ""
                                    _scriptalter = "ALTER TABLE [dbo].[" & _tblnm & "] "
                                    '   rv is for SOURCE
                                    Dim i As Integer = _bs2.Find("name", rv("name").ToString())
                                    If i > -1 Then
                                        '   Field FOUND
                                        Dim fld As String = rv("name").ToString()
                                        Dim sTypr As String = ""
                                        sTypr = rv("dj_type").ToString()
                                        Dim sTypr2 As String = ""
                                        sTypr2 = _bs2.Item(i).Item("dj_type").ToString()
                                        If sTypr <> sTypr2 Then
                                            Dim isCmp1 As Boolean = CBool(rv("is_computed"))
                                            ' SQL Server cannot change a computed column with
                                            ' ALTER COLUMN, so the column is dropped and added
                                            ' again with the source definition.
                                            If isCmp1 Then
                                                columns += IIf(columns.Length > 0, vbCrLf, "") & _scriptalter & "DROP COLUMN " & fld
                                                columns += IIf(columns.Length > 0, vbCrLf, "") & _scriptalter & "ADD " & sTypr
                                            Else
                                                Dim isNull As Boolean = CBool(rv("is_nullable"))
                                                Dim isNull2 As Boolean = CBool(_bs2.Item(i).Item("is_nullable"))
                                                ' True only when the source column is NOT NULL and
                                                ' the target's is nullable. Source is_nullable 0
                                                ' with target 1 gives True, while source 1 with
                                                ' target 0 gives False and a plain ALTER COLUMN.
                                                Dim illegalChange As Boolean = isNull <> isNull2 And Not isNull
                                                If illegalChange Then
                                                    ' When Creates.IsEmptyField reports true for the
                                                    ' target column, the column is dropped and re-added;
                                                    ' otherwise its type is altered in place.
                                                    If oSQL.DDL.MetaData.Creates.IsEmptyField(fld, _tblnm, db2) Then
                                                        Dim _dfname2 As String = _bs2.Item(i).item("df").ToString().Trim()
                                                        If Not IsEmpty(_dfname2) Then
                                                        End If
                                                        columns += IIf(columns.Length > 0, vbCrLf, "") & _scriptalter & "DROP COLUMN " & fld
                                                        columns += IIf(columns.Length > 0, vbCrLf, "") & _scriptalter & "ADD " & sTypr
                                                    Else
                                                        columns += IIf(columns.Length > 0, vbCrLf, "") & _scriptalter & "ALTER COLUMN " & sTypr
                                                    End If
                                                Else
                                                    columns += IIf(columns.Length > 0, vbCrLf, "") & _scriptalter & "ALTER COLUMN " & sTypr
                                                End If
                                            End If
                                        End If
                                        Dim Dflt As String = "", Dflt2 As String = ""
                                        Dflt = rv("DF").ToString()
                                        Dflt2 = _bs2.Item(i).item("df").ToString()
                                        ' A default is written only when the source has one whose
                                        ' text differs from the target's; a source column without
                                        ' a default never removes the target's.
                                        If Dflt <> Dflt2 And Not String.IsNullOrEmpty(Dflt) Then
                                            ' A column holds one default, so the target's is dropped first.
                                            If Not String.IsNullOrEmpty(Dflt2) Then columns += IIf(columns.Length > 0, vbCrLf, "") & DefaValueDropSingle(_tblnm, fld, db2)
                                            '   Terminate Column Scripting, Start Adding
                                            columns += IIf(columns.Length > 0, vbCrLf, "") & _scriptalter & "ADD " & Dflt & " FOR [" & fld & "] "
                                        End If
                                    Else
                                        '   FIELD NOT FOUND
                                        Dim fld As String = rv("name").ToString()
                                        Dim sTypr As String = ""
                                        sTypr = rv("dj_type").ToString()
                                        ' Absent columns are collected apart from the alterations
                                        ' so that mode n can decide which group is returned. The
                                        ' source default clause follows the definition on the same
                                        ' ADD.
                                        fxAdd += IIf(fxAdd.Length > 0, vbCrLf, "") & _scriptalter & "ADD " & sTypr
                                        Dim Dflt As String = ""
                                        Dflt = rv("DF").ToString()
                                        If Not String.IsNullOrEmpty(Dflt) Then fxAdd += " " & Dflt
                                    End If
                                Next

                                If Not String.IsNullOrEmpty(_tblnm) Then
                                    ' n = 0 returns only the alterations, n = 1 only the
                                    ' additions, and any other value the alterations followed by
                                    ' the additions. For n = 2 with one changed type and one
                                    ' absent column, the result is two ALTER TABLE lines, with the
                                    ' ALTER COLUMN first.
                                    If n = 0 Then
                                    ElseIf n = 1 Then
                                        If Not String.IsNullOrEmpty(fxAdd) Then columns = fxAdd Else columns = ""
                                    Else
                                        If Not String.IsNullOrEmpty(fxAdd) Then columns += IIf(String.IsNullOrEmpty(columns), "", vbCrLf) & fxAdd
                                    End If
                                End If
                            End If
                        End If
                    End If
                    Return columns
                End Function
            End Class
        End Class
    End Class
End Class
End Namespace
