' Builds comma-separated column lists and matching value lists as SQL text, from a table's schema
' or from the columns and current row of a BindingSource. Each list builder walks the DataTable's
' columns in their own order, so a field list and a value list made from the same table and filter
' line up by position. Columns are filtered by an include list, an exclude list, the key field
' recorded in the table's extended properties, a name containing "TIMESTAMP" or a Byte[] type.
' Names are bracketed or single-quoted by database type. Values are formatted by their runtime
' type through the oLIB Dates and Strings helpers.
Imports HisabSys.oLIB
Namespace HisabSys.DataMaster
Friend NotInheritable Class FieldListAll

    ''' <summary>
    ''' Lists one table's columns from the connection's column schema rather than from loaded data,
    ''' so it works even when no rows have been fetched. The result has no brackets, e.g. columns
    ''' Id, Name and RowTimestamp give "Id, Name" with the default exclusion.
    ''' </summary>
    Friend Shared Function ListOfFields(ByVal tblNm As String, ByVal conString As String, ByVal dbType As eDataBaseTyp, Optional ByVal bExluTimestmp As Boolean = True) As String
        ListOfFields = ""
        Dim bs As BindingSource
        Try
            bs = New BindingSource
            bs = CommonAll.GetSchemaBs(eSchemaTyp.Columns, conString, dbType)
            ' The table name goes through oLIB.Strings.ToSave so that it forms the literal in the
            ' filter expression. Sorting on ordinal_position keeps the database's column order.
            bs.Filter = "table_name=" & oLIB.Strings.ToSave(tblNm)
            bs.Sort = "table_name,ordinal_position"
            bs.MoveFirst()
            Dim cRet As String = ""
            For Each r As DataRowView In bs
                ' The fourth value of each schema row, r(3), is read as the column name. Any name
                ' containing "TIMESTAMP" in any case is dropped while bExluTimestmp is True, which
                ' is the default.
                If bExluTimestmp AndAlso r(3).ToString.Trim.ToUpper.Contains("TIMESTAMP") Then Continue For
                ' The ", " separator is added only once cRet already holds a name, so the list has
                ' no leading or trailing comma.
                cRet = cRet + IIf(cRet.Length > 0, ", ", "") + r(3).ToString.Trim
            Next
            ListOfFields = cRet
        Catch ex As Exception
            ' Exceptions from the schema lookup reach the caller unchanged.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reads column names from the DataTable behind the BindingSource instead of the schema. It
    ''' returns "" when the source has no rows, even if the table has columns. A non-empty
    ''' FldListInclude keeps only the columns VFP.IsInList finds in it, and names are left unquoted.
    ''' </summary>
    Friend Shared Function ListOfFields(ByVal oBS As BindingSource, ByVal FldListInclude As String, Optional ByVal bExluTimestmp As Boolean = True) As String
        ListOfFields = Nothing
        If Not IsNothing(ListOfFields) Then Return ListOfFields
        ''
        Dim bFirstField As Boolean = True
        Dim SQLstr As New Text.StringBuilder
        ''
        If (oBS.Count > 0) Then
            ''
            Dim dt As DataTable = CommonAll.GetDataTableFromBs(oBS)

            Dim bShouldAdd As Boolean = False
            For idx As Integer = 0 To dt.Columns.Count - 1
                ''EXCLUDE TIMESTAMP
                If bExluTimestmp Then
                    ' The timestamp check runs before the include list, so a listed column whose
                    ' name contains TIMESTAMP is still dropped.
                    If dt.Columns(idx).ColumnName.ToString.Trim.ToUpper.Contains("TIMESTAMP") Then Continue For
                End If
                ''
                If FldListInclude <> "" Then
                    bShouldAdd = VFP.IsInList(dt.Columns(idx).ColumnName.ToString, FldListInclude.ToString)
                Else
                    bShouldAdd = True
                End If
                If bShouldAdd Then
                    ' bFirstField replaces a length check on the builder, so the separator goes
                    ' only between kept names.
                    If Not bFirstField Then SQLstr.Append(", ")
                    Dim fNm As String = dt.Columns(idx).ColumnName.ToString
                    SQLstr.Append(fNm)
                    bFirstField = False
                End If
            Next
        End If
        ''
        ListOfFields = SQLstr.ToString
    End Function
    ''' <summary>
    ''' Builds a quoted column list for INSERT. With bExclude False, cFldList names the columns to
    ''' keep. With bExclude True, it names the columns to drop. An empty list keeps every column.
    ''' For example, columns Id, Name and Amount with cFldList "Name", bExclude True and MDB give "
    ''' [Id],  [Amount]".
    ''' </summary>
    Friend Shared Function GetListOfFieldsByBS(ByVal oBS As BindingSource, ByVal cFldList As String, ByVal bExclude As Boolean, Optional ByVal dbType As eDataBaseTyp = eDataBaseTyp.MDB, Optional ByVal bSkipKeyfield As Boolean = False) As String
        GetListOfFieldsByBS = Nothing
        If Not IsNothing(GetListOfFieldsByBS) Then Return GetListOfFieldsByBS
        ''
        Dim bFirstField As Boolean = True
        Dim SQLstr As New Text.StringBuilder
        ''
        If (oBS.Count > 0) Then
            ''
            Dim dt As DataTable = oBS.DataSource
            Dim cKeyField As String = ""
            ' The key field name comes from the table's extended properties and is used only when
            ' bSkipKeyfield is True.
            cKeyField = DExtendedProps.GetProperties(oBS, eDataTableExtendedProperties.KeyField)
            Dim bShouldAdd As Boolean = False
            ' The key column is matched by trimmed, case-insensitive name and is skipped before
            ' any list filtering.
            For idx As Integer = 0 To dt.Columns.Count - 1
                ''EXCLUDE PK
                If bSkipKeyfield Then If String.Equals(dt.Columns(idx).ColumnName.ToString.Trim, cKeyField, StringComparison.OrdinalIgnoreCase) Then bShouldAdd = False : Continue For
                ''
                If Not IsEmpty(cFldList) Then
                    If Not bExclude Then
                        bShouldAdd = VFP.IsInList(dt.Columns(idx).ColumnName.ToString, cFldList.ToString)
                    Else
                        bShouldAdd = Not VFP.IsInList(dt.Columns(idx).ColumnName.ToString, cFldList.ToString)
                    End If
                Else
                    bShouldAdd = True
                End If
                If bShouldAdd Then
                    If Not bFirstField Then SQLstr.Append(", ")
                    Dim fNm As String = ""
                    ' MDB and SQLServer wrap names in square brackets, while MySQL wraps them in
                    ' single quotes. Each name carries a leading space, so separators come out as
                    ' ", " plus that space.
                    Select Case dbType
                        Case eDataBaseTyp.MDB
                            fNm = " [" & dt.Columns(idx).ColumnName.ToString & "]"
                        Case eDataBaseTyp.SQLServer
                            fNm = " [" & dt.Columns(idx).ColumnName.ToString & "]"
                        Case eDataBaseTyp.MySQL
                            fNm = " '" & dt.Columns(idx).ColumnName.ToString & "'"
                    End Select
                    SQLstr.Append(fNm)
                    bFirstField = False
                End If
            Next
        End If
        ''
        GetListOfFieldsByBS = SQLstr.ToString
    End Function
    ''' <summary>
    ''' Like GetListOfFieldsByBS but include-only. bTableNmAdd adds a table prefix for MDB and
    ''' SQLServer, which is useful where several tables share column names.
    ''' </summary>
    Friend Shared Function OrderingOfFields(ByVal oBS As BindingSource, ByVal cFldList As String, Optional ByVal dbType As eDataBaseTyp = eDataBaseTyp.MDB, Optional ByVal bSkipKeyfield As Boolean = False, Optional ByVal bTableNmAdd As Boolean = False) As String
        OrderingOfFields = Nothing
        If Not IsNothing(OrderingOfFields) Then Return OrderingOfFields
        ''
        Dim bFirstField As Boolean = True
        Dim SQLstr As New Text.StringBuilder
        ''
        If (oBS.Count > 0) Then
            ''
            Dim dt As DataTable = oBS.DataSource
            Dim tblNm As String = dt.TableName
            Dim cKeyField As String = ""
            cKeyField = DExtendedProps.GetProperties(oBS, eDataTableExtendedProperties.KeyField)
            ' The alias from the extended properties replaces DataTable.TableName as the prefix.
            tblNm = DExtendedProps.GetTableAlias(oBS).ToString.Trim
            ''
            Dim bShouldAdd As Boolean = False
            For idx As Integer = 0 To dt.Columns.Count - 1
                ''EXCLUDE PK
                If bSkipKeyfield Then
                    Dim colNm As String = dt.Columns(idx).ColumnName.ToString.ToLower.Trim
                    ' Containing the lowercased key and having the same length amounts to a
                    ' case-insensitive equality test against the key name.
                    If colNm.Contains(cKeyField.ToLower) And colNm.Length = cKeyField.Length Then bShouldAdd = False : Continue For
                End If
                ''
                If cFldList <> "" Then
                    bShouldAdd = VFP.IsInList(dt.Columns(idx).ColumnName.ToString, cFldList.ToString)
                Else
                    bShouldAdd = True
                End If
                If bShouldAdd Then
                    If Not bFirstField Then SQLstr.Append(", ")
                    Dim cName As String = ""
                    Select Case dbType
                        Case eDataBaseTyp.MDB
                            If bTableNmAdd Then
                                ' With alias "v" and column Amount, this gives " [v].[Amount]". An
                                ' empty alias falls back to the bare bracketed name.
                                cName = IIf(Not IsEmpty(tblNm), " [" & tblNm & "].", "") + "[" + dt.Columns(idx).ColumnName.ToString + "]"
                            Else
                                cName = " [" & dt.Columns(idx).ColumnName.ToString & "]"
                            End If
                        Case eDataBaseTyp.SQLServer
                            If bTableNmAdd Then
                                cName = IIf(Not IsEmpty(tblNm), " [" & tblNm & "].", "") + "[" + dt.Columns(idx).ColumnName.ToString + "]"
                            Else
                                cName = " [" & dt.Columns(idx).ColumnName.ToString & "]"
                            End If
                        Case eDataBaseTyp.MySQL
                            cName = " '" & dt.Columns(idx).ColumnName.ToString & "'"
                    End Select
                    SQLstr.Append(cName)
                    bFirstField = False
                End If
            Next
        End If
        ''
        OrderingOfFields = SQLstr.ToString
    End Function
    ''' <summary>
    ''' Lists every column, unfiltered, with no table prefix and the key included.
    ''' </summary>
    Friend Shared Function OrderingOfFields(ByVal oBS As BindingSource, Optional ByVal dbType As eDataBaseTyp = eDataBaseTyp.MDB) As String
        Return OrderingOfFields(oBS, "", dbType, False, False)
    End Function
    ''' <summary>
    ''' Formats the given row's values in column order for an INSERT VALUES clause. An empty
    ''' cFldList falls back to OrderingOfFields, which lists all columns. A Nothing row gives "".
    ''' </summary>
    Friend Shared Function ValesUsingBS(ByVal oBS As BindingSource, ByVal r As DataRowView, ByVal cFldList As String, ByVal dbType As eDataBaseTyp) As String
        ValesUsingBS = Nothing
        If Not IsNothing(ValesUsingBS) Then Return ValesUsingBS
        ''
        If IsEmpty(cFldList) Then cFldList = OrderingOfFields(oBS)
        ''
        Dim bFirstField As Boolean = True
        Dim SQLstr As New Text.StringBuilder
        ''
        If Not IsNothing(r) Then
            ''
            Dim dt As DataTable = oBS.DataSource
            ''
            Dim bShouldAdd As Boolean = False
            For idx As Integer = 0 To dt.Columns.Count - 1
                ' Values are emitted in table-column order, not cFldList order, which is what
                ' keeps them aligned with a field list built by the same column walk. Byte[]
                ' columns are always skipped.
                bShouldAdd = VFP.IsInList(dt.Columns(idx).ColumnName.ToString, cFldList.ToString)
                ''Datatype check
                If dt.Columns(idx).DataType.ToString.Contains("System.Byte[]") Then bShouldAdd = False
                ''
                If bShouldAdd Then
                    If Not bFirstField Then SQLstr.Append(", ")
                    Dim retVal = ""
                    Dim o = r(idx)
                    ' The branch is chosen on the runtime type, so a DBNull in a date column
                    ' becomes the literal null, not a date. For example, a DateTime value goes
                    ' through Dates.ToSave(o, True) for MDB and Dates.ToSaveSql(o, True)
                    ' otherwise.
                    Select Case o.GetType.ToString
                        Case "System.Date"
                            retVal = Dates.ToSave(o)
                            If Not dbType = eDataBaseTyp.MDB Then retVal = Dates.ToSaveSql(o)
                        Case "System.DateTime"
                            retVal = Dates.ToSave(o, True)
                            If Not dbType = eDataBaseTyp.MDB Then retVal = Dates.ToSaveSql(o, True)
                        Case "System.String"
                            retVal = oLIB.Strings.ToSave(o)
                        Case "System.DBNull"
                            retVal = "null"
                        Case Else
                            retVal = o.ToString.Trim()
                    End Select
                    SQLstr.Append(retVal)
                    bFirstField = False
                End If
            Next
        End If
        ''
        ValesUsingBS = SQLstr.ToString
    End Function
    ''' <summary>
    ''' Same formatting, but values come from oBS.Current rather than a passed row. bExclude inverts
    ''' the meaning of cFldList.
    ''' </summary>
    Friend Shared Function ValesUsingBS(ByVal oBS As BindingSource, ByVal cFldList As String, ByVal bExclude As Boolean, Optional ByVal dbType As eDataBaseTyp = eDataBaseTyp.MDB) As String
        ValesUsingBS = Nothing
        If Not IsNothing(ValesUsingBS) Then Return ValesUsingBS
        ''
        If cFldList <> "" Then
            ' For the include case the list is first rebuilt through OrderingOfFields, which
            ' restricts it to real columns in table order before matching.
            If Not bExclude Then cFldList = OrderingOfFields(oBS, cFldList, dbType)
        End If
        ''
        Dim bFirstField As Boolean = True
        Dim SQLstr As New Text.StringBuilder
        ''
        If (oBS.Count > 0) Then
            ''
            Dim dt As DataTable = CommonAll.GetDataTableFromBs(oBS)
            ''
            Dim bShouldAdd As Boolean = False
            For idx As Integer = 0 To dt.Columns.Count - 1
                If cFldList <> "" Then
                    If bExclude Then
                        bShouldAdd = Not VFP.IsInList(dt.Columns(idx).ColumnName.ToString, cFldList.ToString)
                    Else
                        bShouldAdd = VFP.IsInList(dt.Columns(idx).ColumnName.ToString, cFldList.ToString)
                    End If
                Else
                    bShouldAdd = True
                End If
                ''Datatype check
                If dt.Columns(idx).DataType.ToString.Contains("System.Byte[]") Then bShouldAdd = False
                ''
                If bShouldAdd Then
                    If Not bFirstField Then SQLstr.Append(", ")
                    Dim retVal = ""
                    ' Columns are read by position from the current item, so dt must be the table
                    ' behind oBS.Current.
                    Dim o = oBS.Current.Item(idx)
                    Select Case o.GetType.ToString
                        Case "System.Date"
                            retVal = Dates.ToSave(o)
                            If Not dbType = eDataBaseTyp.MDB Then retVal = Dates.ToSaveSql(o)
                        Case "System.DateTime"
                            retVal = Dates.ToSave(o, True)
                            If Not dbType = eDataBaseTyp.MDB Then retVal = Dates.ToSaveSql(o, True)
                        Case "System.String"
                            retVal = oLIB.Strings.ToSave(o)
                        Case "System.DBNull"
                            retVal = "null"
                        Case Else
                            retVal = o.ToString.Trim()
                    End Select
                    SQLstr.Append(retVal)
                    bFirstField = False
                End If
            Next
        End If
        ''
        ValesUsingBS = SQLstr.ToString
    End Function
    ''' <summary>
    ''' This goes through the two-argument overload to the include-mode, MDB version with an empty
    ''' list, i.e. all non-binary columns.
    ''' </summary>
    Friend Shared Function ValesUsingBS(ByVal oBS As BindingSource) As String
        Return ValesUsingBS(oBS, "")
    End Function
    Friend Shared Function ValesUsingBS(ByVal oBS As BindingSource, ByVal FldListInclude As String) As String
        Return ValesUsingBS(oBS, FldListInclude, False, eDataBaseTyp.MDB)
    End Function
    ''' <summary>
    ''' Produces "name=value" pairs for an UPDATE SET clause from the current row. With no rows it
    ''' passes Nothing, and the ScriptsAll version then returns "".
    ''' </summary>
    Friend Shared Function SetValesUsingBS(ByVal oBS As BindingSource, ByVal cFldList As String, Optional ByVal bExclude As Boolean = False, Optional ByVal dbType As eDataBaseTyp = eDataBaseTyp.MDB) As String
        If oBS.Count > 0 Then Return ScriptsAll.SetValesUsingBS(oBS, oBS.Current, True, cFldList, bExclude, dbType)
        Return ScriptsAll.SetValesUsingBS(oBS, Nothing, True, cFldList, bExclude, dbType)
    End Function
    Friend Shared Function SetValesUsingBS(ByVal oBS As BindingSource) As String
        Return SetValesUsingBS(oBS, "", False, eDataBaseTyp.MDB)
    End Function
End Class
End Namespace
