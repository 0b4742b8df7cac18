' Provides data-access helpers for SQL Server, OLE DB (MDB) and ODBC sources, together with
' metadata stored on DataTables. Timestmp.SetValue depends on DExtendedProps: it reads the table
' alias and key field stored in a bound table's ExtendedProperties. It then queries SQL Server for
' the current row's timestamp column and writes the bytes back into that row. CommonAll pulls
' table names, file paths, passwords and database names out of SQL text or connection strings,
' loads schema collections per database type, and sorts tables. DExtendedProps is the shared
' store: SetProperties must run before the getters, which otherwise find nothing.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.ComponentModel

Namespace HisabSys.DataMaster

    Partial Public NotInheritable Class oSQL

        Partial Public NotInheritable Class Timestmp
            ''' <summary>
            ''' Column name used by the SetValue overloads that take no column argument.
            ''' </summary>
            Public Const TIME_STAMP_FLD As String = "timeStamp"

            ''' <summary>
            ''' Runs a single-value query on a new connection and casts the result to a byte array;
            ''' when the query returns no row, the cast of the Nothing result leaves R as Nothing.
            ''' </summary>
            Public Shared Function GetTimestamp(tblNm As String, tmStmpField As String, cWhere As String, connString As String) As Byte()
                Dim R As Byte() = Nothing
                Using c As New SqlConnection(connString)
                    ' The WHERE keyword is added only when cWhere is non-empty, so an empty filter
                    ' reads the column from the table's first returned row.
                    Dim cSql As String = ("SELECT " & tmStmpField & " FROM " & tblNm) + IIf(cWhere.Length > 0, " WHERE ", "") + cWhere
                    Dim CMD As New SqlClient.SqlCommand(cSql, c)
                    Try
                        With c
                            .Open()
                            R = CType(CMD.ExecuteScalar, Byte())
                            .Close()
                        End With
                    Catch ex As Exception
                        If SystemData.Master.z_user Then
                        End If
                    End Try
                End Using
                ' R stays Nothing whenever opening, executing or casting throws, because the
                ' exception is caught and not rethrown.
                Return R
            End Function

            Private Shared Function GetTimestamp(tblNm As String, tmStmpField As String, keyField As String, keyValue As Object, connString As String) As Byte()
                Dim R As Byte() = Nothing
                Using c As New SqlConnection(connString)
                    Dim cSql As String = "SELECT " & tmStmpField & " FROM " & tblNm & " WHERE " & keyField & " = @keyValue"
                    Dim CMD As New SqlClient.SqlCommand(cSql, c)
                    ' AddWithValue infers the SQL parameter type from the runtime type of
                    ' keyValue.
                    CMD.Parameters.AddWithValue("@keyValue", keyValue)
                    Try
                        With c
                            .Open()
                            R = CType(CMD.ExecuteScalar, Byte())
                            .Close()
                        End With
                    Catch ex As Exception
                        If SystemData.Master.z_user Then
                        End If
                    End Try
                End Using
                Return R
            End Function

            ''' <summary>
            ''' Resolves the enum to a connection string through oLIB.GetConnString and delegates to
            ''' the string overload.
            ''' </summary>
            Public Shared Sub SetValue(oBS As BindingSource, tmStmpField As String, eConString As eConnString)
                SetValue(oBS, tmStmpField, oLIB.GetConnString(eConString))
            End Sub
            ''' <summary>
            ''' Refreshes the timestamp column of the BindingSource's current row from the database,
            ''' using the alias and key field stored on the underlying DataTable.
            ''' </summary>
            Public Shared Sub SetValue(oBS As BindingSource, tmStmpField As String, connString As String)
                Dim tblNm As String = ""
                Dim cWhere As String = ""
                Dim usedKeyField As String = ""
                Dim _strFld As String = ""


                ' An empty BindingSource has no current row, so nothing is read or written.
                If (oBS.Count > 0) Then

                    ' Both lookups go through DExtendedProps and require that TableAlias and
                    ' KeyField were stored with SetProperties beforehand.
                    tblNm = DExtendedProps.GetTableAlias(oBS)
                    usedKeyField = DExtendedProps.UsedKeyField(oBS)

                    ' Without a stored key field, no row can be identified and the column is left
                    ' unchanged.
                    If (usedKeyField.Length > 0) Then

                        Dim oCurrent As Object = Nothing

                        oCurrent = oBS.Current(usedKeyField)
                        _strFld = oCurrent.GetType.ToString
                        ' The runtime type name of the key value chooses the lookup: DBNull goes
                        ' to the text-filter overload, and any other value goes to the
                        ' parameterised key overload.
                        Select Case _strFld
                            Case GetType(System.DBNull).ToString
                                cWhere = "null"
                                ' The result, possibly Nothing, is written straight into the
                                ' current row's timestamp column.
                                oBS.Current(tmStmpField) = GetTimestamp(tblNm, tmStmpField, cWhere, connString)
                            Case Else
                                oBS.Current(tmStmpField) = GetTimestamp(tblNm, tmStmpField, usedKeyField, oCurrent, connString)
                        End Select
                    End If
                End If
            End Sub

            ''' <summary>
            ''' Uses the default timestamp column name with a connection string resolved from the
            ''' enum.
            ''' </summary>
            Public Shared Sub SetValue(oBS As BindingSource, eConString As eConnString)
                SetValue(oBS, oLIB.GetConnString(eConString))
            End Sub

            ''' <summary>
            ''' Entry point for tables whose timestamp column is named TIME_STAMP_FLD.
            ''' </summary>
            Public Shared Sub SetValue(oBS As BindingSource, connString As String)
                SetValue(oBS, TIME_STAMP_FLD, connString)
            End Sub
        End Class
        ''' <summary>
        ''' Read-only pair of strings fixed by the constructor; a default instance holds Nothing in
        ''' both.
        ''' </summary>
        Public Structure sLogicalName
            Private _Mdf1 As String
            Public ReadOnly Property Mdf1 As String
                Get
                    Return _Mdf1
                End Get
            End Property
            Private _Idf2 As String
            Public ReadOnly Property Idf2 As String
                Get
                    Return _Idf2
                End Get
            End Property

            Public Sub New(cMfd As String, cIdf As String)
                _Mdf1 = cMfd
                _Idf2 = cIdf
            End Sub
        End Structure

    End Class

    ''' <summary>
    ''' Shared helpers that work on SQL text, connection strings, schema collections and DataTables,
    ''' with no instance state.
    ''' </summary>
    Public NotInheritable Class CommonAll
        'Conn.Get.Ext=================================================================================================> Conn.Get.Ext
        Friend Shared Function GetTableNmFromSql(sql As String) As String
            ' Starts empty so that an empty input falls through to the "mine" default below.
            GetTableNmFromSql = ""
            If Not (IsEmpty(sql)) Then
                Dim n As Integer = 0
                ' Finds "FROM" case-insensitively and skips it plus one following character. For
                ' "SELECT a FROM Orders o WHERE x", the remainder is "Orders o WHERE x". If "FROM"
                ' is absent, IndexOf returns -1 and n becomes 4.
                n = sql.ToString.ToUpper.IndexOf("FROM") + 5
                GetTableNmFromSql = sql.Substring(n, sql.Length - n).ToString
                ' When oLIB.Strings.WordCount reports more than one word, text from the first
                ' space on is cut, so "Orders o WHERE x" becomes "Orders".
                If (oLIB.Strings.WordCount(GetTableNmFromSql) > 1) Then
                    GetTableNmFromSql = GetTableNmFromSql.Substring(0, GetTableNmFromSql.IndexOf(" ")).ToString
                End If
                ' A comma-separated table list keeps only its first entry, so "A,B" gives "A".
                If (GetTableNmFromSql.Contains(",")) Then
                    GetTableNmFromSql = GetTableNmFromSql.Substring(0, GetTableNmFromSql.IndexOf(",")).ToString
                End If

            End If

            ' Falls back to "mine" when nothing was extracted; the parentheses stripped next
            ' handle text such as "(Orders)".
            GetTableNmFromSql = IIf(GetTableNmFromSql = "" Or GetTableNmFromSql = Nothing, "mine", GetTableNmFromSql)
            GetTableNmFromSql = GetTableNmFromSql.Replace("(", "").Replace(")", "")
        End Function

        ''' <summary>
        ''' Constructing an OleDbConnection parses the string, and DataSource reports its data
        ''' source value without opening the connection.
        ''' </summary>
        Friend Shared Function GetMdbDatasourceNmFromConnString(connString As String) As String
            GetMdbDatasourceNmFromConnString = ""
            Using c As New OleDbConnection(connString)
                GetMdbDatasourceNmFromConnString = c.DataSource.ToString
            End Using
        End Function

        Friend Shared Function GetMdbDatabasePwdFromConnString(connString As String) As String
            GetMdbDatabasePwdFromConnString = ""

            ' Matches case-insensitively, first without a space before '=' and then with one, so
            ' both spellings are recognised.
            Dim s0 = "Database Password="
            Dim n As Integer = 0
            n = connString.ToString.ToUpper.IndexOf(s0.ToUpper)
            If (n = -1) Then
                s0 = "Database Password ="
                n = connString.ToString.ToUpper.IndexOf(s0.ToUpper)
            End If
            If (n > -1) Then

                ' Skips the key text, trims, and stops at the next ';'. For "Provider=x;Database
                ' Password=abc;Mode=y", the result is "abc".
                n = n + s0.Length
                GetMdbDatabasePwdFromConnString = connString.Substring(n, connString.Length - n).ToString.Trim
                If (GetMdbDatabasePwdFromConnString.Contains(";")) Then
                    GetMdbDatabasePwdFromConnString = GetMdbDatabasePwdFromConnString.Substring(0, GetMdbDatabasePwdFromConnString.IndexOf(";")).ToString
                End If
            End If
            ' Normalises a Nothing result to an empty string, so callers always receive a string.
            GetMdbDatabasePwdFromConnString = IIf(GetMdbDatabasePwdFromConnString = "" Or GetMdbDatabasePwdFromConnString = Nothing, "", GetMdbDatabasePwdFromConnString)
        End Function

        ''' <summary>
        ''' SqlConnection.Database returns the database named in the connection string while the
        ''' connection is still closed.
        ''' </summary>
        Friend Shared Function GetDatabseNmFromConnString(connString As String) As String
            GetDatabseNmFromConnString = ""
            Using c As New SqlConnection(connString)
                GetDatabseNmFromConnString = c.Database.ToString
            End Using
        End Function
        'conn.Get.Ext=================================================================================================>

        'DataTable.Datatbl==========================================================>DataTable.Datatbl
        Public Shared Function GetDataTableFromBs(oBS As BindingSource) As DataTable
            ' Resolves the table behind a BindingSource: a DataTable is used directly, a DataSet
            ' is indexed by DataMember, and a chained BindingSource is resolved through its own
            ' DataSource.
            If TypeOf (oBS.DataSource) Is DataTable Then
                GetDataTableFromBs = CType(oBS.DataSource, DataTable)
            ElseIf TypeOf (oBS.DataSource) Is DataSet Then
                GetDataTableFromBs = CType(oBS.DataSource.Tables(oBS.DataMember), DataTable)
            ElseIf TypeOf (oBS.DataSource) Is BindingSource Then
                If TypeOf (oBS.DataSource.DataSource) Is DataSet Then
                    ' For a BindingSource over a DataSet, the zero-based index 1 selects the
                    ' DataSet's second table, whatever DataMember says.
                    GetDataTableFromBs = (oBS.DataSource.DataSource).Tables(1)
                Else
                    ' These members are reached by late binding on Object, so a missing member
                    ' fails only at run time.
                    GetDataTableFromBs = CType(oBS.DataSource.Tables(oBS.DataMember), DataTable)
                End If
            Else
                ' Any other source is cast to DataTable; a source of a different type makes the
                ' cast throw InvalidCastException.
                GetDataTableFromBs = CType(oBS.DataSource, DataTable)
            End If
        End Function

        'DataTable.Lokues (oBS.DataSource)==========================================>DataTable.Lokues (oBS.DataSource)
        Friend Shared Function GetSchemaTable(ByVal schemaType As eSchemaTyp, conString As String, dbType As eDataBaseTyp) As DataTable
            ' Starts with an empty table, so every failure path, including the catch, returns an
            ' empty DataTable rather than Nothing.
            GetSchemaTable = New DataTable
            Try
                ' The enum chooses the provider; its ToString name is passed to GetSchema as the
                ' schema collection name.
                Select Case dbType
                    Case eDataBaseTyp.MDB
                        Dim fPath As String
                        Dim oCon As New OleDbConnection(conString)
                        Dim cDataSource As String = oCon.DataSource.ToString.Trim
                        Dim fNm As String = oLIB.Files.JustFName(cDataSource)
                        Dim fDir As String = oLIB.Files.JustPath(cDataSource)
                        ' Checks the MDB file before opening; a missing file shows an error
                        ' dialog, and the path appears in it only when z_user is set.
                        If (IO.File.Exists(cDataSource) = False) Then
                            fPath = ""
                            If (SystemData.Master.z_user) Then
                                fPath = "This file doses not present: " & cDataSource
                            End If
                            MsgBox("SORRY!" & ControlChars.Cr & ControlChars.Cr & fPath & Space(25), MsgBoxStyle.Critical, "DataMaster.oMDB")
                        Else
                            ' The schema is read only when OpenThisConnection reports success;
                            ' otherwise the empty table is returned.
                            If (oMDB.OpenThisConnection(oCon)) Then
                                GetSchemaTable = New DataTable
                                GetSchemaTable = oCon.GetSchema(schemaType.ToString)
                                oCon.Close()
                            End If
                        End If
                    Case eDataBaseTyp.SQLServer
                        Using oCon As New SqlClient.SqlConnection(conString)
                            If (oSQL.OpenThisConnection(oCon)) Then
                                GetSchemaTable = New DataTable
                                GetSchemaTable = oCon.GetSchema(schemaType.ToString)
                                oCon.Close()
                            End If
                        End Using
                    Case eDataBaseTyp.MySQL
                        Dim oCon As New Odbc.OdbcConnection(conString)
                        If (oMySQL.OpenThisConnection(oCon)) Then
                            GetSchemaTable = New DataTable
                            GetSchemaTable = oCon.GetSchema(schemaType.ToString)
                            oCon.Close()
                        End If
                End Select
            Catch ex As Exception
                ' Any provider exception is shown to the user and swallowed, so the caller
                ' receives the empty table.
                MsgBox("SORRY!" & ControlChars.Cr & ex.Message & Space(25), MsgBoxStyle.Critical, "DataMaster.oSQL")
            Finally
            End Try
        End Function
        ''' <summary>
        ''' Wraps the schema table in a new BindingSource so it can be bound directly to controls.
        ''' </summary>
        Friend Shared Function GetSchemaBs(ByVal schemaType As eSchemaTyp, conString As String, dbType As eDataBaseTyp) As BindingSource
            Dim vTbl As DataTable = GetSchemaTable(schemaType, conString, dbType)
            GetSchemaBs = New Windows.Forms.BindingSource
            GetSchemaBs.DataSource = vTbl
        End Function

        ''' <summary>
        ''' Sorts through the table's DefaultView by a column index, for example index 2 with bASC
        ''' False gives "ColName DESC". The sort is applied only when Between accepts the index
        ''' against 0 and Count-1.
        ''' </summary>
        Public Shared Sub DataTableSorting(dt As DataTable, nSortColIndex As Integer, Optional bASC As Boolean = True)
            If Not (dt Is Nothing) Then
                If (TypeOf dt Is DataTable) Then
                    If (dt.Columns.Count > 0) Then
                        If (Between(nSortColIndex, 0, dt.Columns.Count - 1)) Then
                            dt.DefaultView.Sort = dt.Columns(nSortColIndex).ColumnName + IIf(bASC, " ASC", " DESC")
                            dt = dt.DefaultView.ToTable()
                        End If
                    End If
                End If
            End If
        End Sub
        ''' <summary>
        ''' Passing dt ByRef lets the caller's variable be replaced with a new table whose rows are
        ''' physically in sorted order.
        ''' </summary>
        Public Shared Sub DataTableSorting(ByRef dt As DataTable, cSortExpr As String)
            If Not (dt Is Nothing) Then
                If (TypeOf dt Is DataTable) Then
                    If (dt.Columns.Count > 0) Then
                        If (Not IsEmpty(cSortExpr)) Then
                            Try
                                ' An invalid expression throws here and is reported through
                                ' MyError.ViewSingle; dt then keeps its old reference.
                                dt.DefaultView.Sort = cSortExpr
                                dt = dt.DefaultView.ToTable()
                            Catch ex As Exception
                                MyError.ViewSingle(ex, Nothing)
                            End Try
                        End If
                    End If
                End If
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Keeps per-table metadata (adapter, alias, SQL, column structure, key field, connection
    ''' string, DataSet) in DataTable.ExtendedProperties, under keys spelled like the enum members.
    ''' </summary>
    Public NotInheritable Class DExtendedProps

        ''' <summary>
        ''' Adds the key when absent and overwrites it otherwise, so repeated calls keep one entry
        ''' per property.
        ''' </summary>
        Public Shared Sub SetProperties(Tbl As DataTable, e As eDataTableExtendedProperties, val As Object)

            Select Case e
                Case eDataTableExtendedProperties.myAdapter
                    If (Tbl.ExtendedProperties.ContainsKey("myAdapter") = False) Then Tbl.ExtendedProperties.Add("myAdapter", val) Else Tbl.ExtendedProperties.Item("myAdapter") = val
                Case eDataTableExtendedProperties.TableAlias
                    If (Tbl.ExtendedProperties.ContainsKey("TableAlias") = False) Then Tbl.ExtendedProperties.Add("TableAlias", val) Else Tbl.ExtendedProperties.Item("TableAlias") = val
                Case eDataTableExtendedProperties.mySql
                    If (Tbl.ExtendedProperties.ContainsKey("mySql") = False) Then Tbl.ExtendedProperties.Add("mySql", val) Else Tbl.ExtendedProperties.Item("mySql") = val
                Case eDataTableExtendedProperties.myColStruct
                    If (Tbl.ExtendedProperties.ContainsKey("myColStruct") = False) Then Tbl.ExtendedProperties.Add("myColStruct", val) Else Tbl.ExtendedProperties.Item("myColStruct") = val
                Case eDataTableExtendedProperties.KeyField
                    If (Tbl.ExtendedProperties.ContainsKey("KeyField") = False) Then Tbl.ExtendedProperties.Add("KeyField", val) Else Tbl.ExtendedProperties.Item("KeyField") = val
                Case eDataTableExtendedProperties.ConnString
                    If (Tbl.ExtendedProperties.ContainsKey("ConnString") = False) Then Tbl.ExtendedProperties.Add("ConnString", val) Else Tbl.ExtendedProperties.Item("ConnString") = val
                Case eDataTableExtendedProperties.DataSet
                    If (Tbl.ExtendedProperties.ContainsKey("DataSet") = False) Then Tbl.ExtendedProperties.Add("DataSet", val) Else Tbl.ExtendedProperties.Item("DataSet") = val
            End Select
        End Sub
        ''' <summary>
        ''' Returns Nothing when the requested key was never stored.
        ''' </summary>
        Friend Shared Function GetProperties(Tbl As DataTable, e As eDataTableExtendedProperties) As Object
            GetProperties = Nothing
            Select Case e
                Case eDataTableExtendedProperties.myAdapter
                    If (Tbl.ExtendedProperties.ContainsKey("myAdapter") = True) Then GetProperties = (Tbl.ExtendedProperties.Item("myAdapter"))
                Case eDataTableExtendedProperties.TableAlias
                    If (Tbl.ExtendedProperties.ContainsKey("TableAlias") = True) Then GetProperties = (Tbl.ExtendedProperties.Item("TableAlias"))
                Case eDataTableExtendedProperties.mySql
                    If (Tbl.ExtendedProperties.ContainsKey("mySql") = True) Then GetProperties = (Tbl.ExtendedProperties.Item("mySql"))
                Case eDataTableExtendedProperties.myColStruct
                    If (Tbl.ExtendedProperties.ContainsKey("myColStruct") = True) Then GetProperties = Tbl.ExtendedProperties.Item("myColStruct")
                Case eDataTableExtendedProperties.KeyField
                    If (Tbl.ExtendedProperties.ContainsKey("KeyField") = True) Then GetProperties = Tbl.ExtendedProperties.Item("KeyField")
                Case eDataTableExtendedProperties.ConnString
                    If (Tbl.ExtendedProperties.ContainsKey("ConnString") = True) Then GetProperties = Tbl.ExtendedProperties.Item("ConnString")
                Case eDataTableExtendedProperties.DataSet
                    If (Tbl.ExtendedProperties.ContainsKey("DataSet") = True) Then GetProperties = Tbl.ExtendedProperties.Item("DataSet")
            End Select
        End Function
        ''' <summary>
        ''' The BindingSource's DataSource must itself be a DataTable; a DataSet or chained
        ''' BindingSource fails the cast.
        ''' </summary>
        Friend Shared Function GetProperties(oBS As BindingSource, e As eDataTableExtendedProperties) As Object
            Dim myTbl As DataTable
            myTbl = CType(oBS.DataSource, DataTable)
            Return GetProperties(myTbl, e)
        End Function

        ''' <summary>
        ''' Requires a stored TableAlias, because ToString is called on the looked-up value.
        ''' </summary>
        Public Shared Function GetTableAlias(oBS As BindingSource) As String
            Return GetProperties(oBS, eDataTableExtendedProperties.TableAlias).ToString
        End Function
        Public Shared Function GetTableAlias(Tbl As DataTable) As String
            Return GetProperties(Tbl, eDataTableExtendedProperties.TableAlias).ToString
        End Function
        ''' <summary>
        ''' Returns the stored KeyField as text; the value must have been set with SetProperties.
        ''' </summary>
        Public Shared Function UsedKeyField(Tbl As DataTable) As String
            Return GetProperties(Tbl, eDataTableExtendedProperties.KeyField).ToString
        End Function
        Public Shared Function UsedKeyField(oBS As BindingSource) As String
            Return GetProperties(oBS, eDataTableExtendedProperties.KeyField).ToString
        End Function

        'DataAdapter.Adptr==========================================================================>DataAdapter.Adptr
        Public Shared Function GetAdapterColumnStruct(adapter As OleDbDataAdapter) As DataColumnCollection
            Dim t As New DataTable
            adapter.FillSchema(t, SchemaType.Source)
            GetAdapterColumnStruct = t.Columns
        End Function
        Public Shared Function GetAdapterColumnStruct(adapter As SqlDataAdapter) As DataColumnCollection
            Dim t As New DataTable
            adapter.FillSchema(t, SchemaType.Source)
            GetAdapterColumnStruct = t.Columns
        End Function
        Public Shared Function GetAdapterColumnStruct(adapter As Odbc.OdbcDataAdapter) As DataColumnCollection
            Dim t As New DataTable
            adapter.FillSchema(t, SchemaType.Source)
            GetAdapterColumnStruct = t.Columns
        End Function

        ''' <summary>
        ''' Loads the adapter's column structure and returns the name of its first auto-increment
        ''' column.
        ''' </summary>
        Public Shared Function GetKeyField(adapter As OleDbDataAdapter) As String
            Dim R As String = ""
            Dim cc As System.Data.DataColumnCollection = GetAdapterColumnStruct(adapter)
            R = GetKeyField(cc)
            Return R
        End Function
        Public Shared Function GetKeyField(adapter As SqlDataAdapter) As String
            Dim R As String = ""
            Dim cc As System.Data.DataColumnCollection = GetAdapterColumnStruct(adapter)
            R = GetKeyField(cc)
            Return R
        End Function
        Public Shared Function GetKeyField(adapter As Odbc.OdbcDataAdapter) As String
            Dim R As String = ""
            Dim cc As System.Data.DataColumnCollection = GetAdapterColumnStruct(adapter)
            R = GetKeyField(cc)
            Return R
        End Function

        ''' <summary>
        ''' Scans in column order and stops at the first AutoIncrement column. For columns Id
        ''' (identity) and Name, the result is "Id". With no such column, the result is "".
        ''' </summary>
        Public Shared Function GetKeyField(cc As System.Data.DataColumnCollection) As String
            Dim R As String = ""
            For i As Integer = 0 To cc.Count - 1
                If (cc.Item(i).AutoIncrement) Then
                    R = cc.Item(i).ColumnName
                    Exit For
                End If
            Next
            Return R
        End Function
        ''' <summary>
        ''' Alias of GetKeyField for a column collection.
        ''' </summary>
        Public Shared Function AutoKeyField(cc As System.Data.DataColumnCollection) As String
            Return GetKeyField(cc)
        End Function

        ''' <summary>
        ''' Returns the DataSet stored on the bound table, or Nothing when none was stored.
        ''' </summary>
        Public Shared Function DataSet(oBS As BindingSource) As DataSet
            Return GetProperties(oBS, eDataTableExtendedProperties.DataSet)
        End Function
        ''' <summary>
        ''' Same lookup as above, starting from the DataTable itself.
        ''' </summary>
        Public Shared Function DataSet(Tbl As DataTable) As DataSet
            Return GetProperties(Tbl, eDataTableExtendedProperties.DataSet)
        End Function

    End Class

End Namespace
