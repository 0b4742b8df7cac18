' Turns the current or listed rows of a BindingSource bound to a DataTable into SQL INSERT and
' UPDATE text, with helpers for the key field, columns, row states and cell versions it needs.
' Control runs from an InteligentSave or InteligentScript entry point, which picks InsertCommand
' for Added rows and UpdateCommand for rows holding both an Original and a Current version. The
' script builders then call hasColumnChanged and VersionData.Current to choose and format each
' value. No state is kept here: everything is read from the DataRow versions and the BindingSource
' position. EndEdit is called before versions or states are read, so pending edits count, and the
' scripts are only returned or shown in message boxes, never run.
Namespace HisabSys.DataMaster
''' <summary>
''' <para>BS Helper Class for working with Scripts, Check Changed Fields, Working with Global DataView etc.</para>
''' </summary>
Public NotInheritable Class BS

#Region " DE <- modify into DE "
    ''' <summary>
    ''' <para>oBS validation.</para>
    ''' <para>Check if BindingSource (oBS) is valid or not</para>
    ''' </summary>
    Public Shared Function IsValid(ByVal oBS As BindingSource) As Boolean
        ' The function name starts as False, so a Nothing argument falls through to False; any
        ' non-Nothing BindingSource reaches the Return True.
        IsValid = False
        If oBS IsNot Nothing Then
            If TypeOf oBS Is BindingSource Then 'Handles validation of TableAdapter ...Its not BindingSource though it implements ...
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' <para>oBS and Current validation.</para>
    ''' <para>Validates if BindingSource (oBS) is valid and has current items.</para>
    ''' </summary>
    Public Shared Function IsCurrent(ByVal oBS As BindingSource) As Boolean
        ' True only when the source is not Nothing and has a current item; an empty list or a
        ' position of -1 leaves Current as Nothing and gives False.
        IsCurrent = False
        If IsValid(oBS) Then
            If oBS.Current IsNot Nothing Then
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' <para>obtain the KeyField set in Binding Source ExtendedProperty of oBS.DataSource (DataTable as per Convension) KeyField</para>
    ''' </summary>
    Public Shared Function GetKeyField(ByVal oBS As BindingSource) As String
        ' The key field name comes from the extended properties of the bound table through
        ' DExtendedProps; every script builder's WHERE clause and key-column skip depend on this
        ' name.
        GetKeyField = DExtendedProps.GetProperties(oBS, eDataTableExtendedProperties.KeyField).ToString
    End Function

    ''' <param name="t">Target Table</param>
    ''' <remarks>obtain the KeyField set in Table ExtendedProperty of DataTable KeyField</remarks>
    Public Shared Function GetKeyField(ByVal t As DataTable) As String
        ' Same lookup as the BindingSource overload, but read straight from a DataTable, which
        ' lets the DataRow overloads of the script builders work without a BindingSource.
        GetKeyField = DExtendedProps.GetProperties(t, eDataTableExtendedProperties.KeyField).ToString
    End Function

    ''' <remarks>obtain the KeyField set in Table by MDB.GETSchematable().PrimaryKey of tableName</remarks>
    Public Shared Function GetKeyField(ByVal tableName As String, Optional ByVal conStrng As eConnString = eConnString.Bussiness) As String
        ' Falls back to the database schema: an empty name, a table that does not exist, or no
        ' primary-key index row all end at the Return "" below.
        If Not IsEmpty(tableName) Then
            If oMDB.IsTableExist(tableName, conStrng) Then
                ' The index schema rows are filtered to this table's rows whose primary_key flag
                ' is set; the table name goes through ToSave before it is put into the filter
                ' text.
                Dim dv As DataView = ByDataView.GetDataView(oMDB.GetSchemaTable(eSchemaTyp.Indexes, conStrng), "table_name=" & ToSave(tableName) & " AND primary_key", "", DataViewRowState.Unchanged)
                Dim dt As DataTable = dv.ToTable
                ' Only the first matching row is used, so a key over several columns yields just
                ' the column_name of that first row.
                If dt.Rows.Count > 0 Then
                    If CType(dt.Rows(0)("primary_key"), Boolean) = True Then
                        Return dt.Rows(0)("column_name").ToString
                    End If
                End If
            End If
        End If
        ' An empty string is the "no key" answer, and callers test for it with IsEmpty.
        Return ""
    End Function

    ''' <summary>
    ''' <para>obtain the KeyColumn values set Binding Source ExtendedProperty of oBS.DataSource (DataTable as per Convension) KeyColumn</para>
    ''' </summary>
    Public Shared Function GetKeyValue(ByVal oBS As BindingSource) As Object
        ' With no current item or an empty key field the function falls off its end and returns
        ' Nothing, which UpdateCommand turns into an empty script.
        If IsCurrent(oBS) Then
            Dim cKeyField As String = "" : cKeyField = GetKeyField(oBS)
            If Not IsEmpty(cKeyField) Then
                ' Current is late-bound here, so the key column is read by name from the current
                ' DataRowView.
                Return oBS.Current(cKeyField)
            End If
        End If
    End Function

    ''' <summary>
    ''' <para>obtain the KeyColumn values set Table ExtendedProperty of DataTable KeyColumn</para>
    ''' </summary>
    Public Shared Function GetKeyValue(ByVal r As DataRow) As Object
        ' A Nothing row fails this TypeOf test and yields Nothing, the same "no key" result as the
        ' BindingSource overload.
        If TypeOf r Is DataRow Then
            Dim cKeyField As String = "" : cKeyField = GetKeyField(r.Table)
            If Not IsEmpty(cKeyField) Then
                Return r.Item(cKeyField)
            End If
        End If
    End Function


    ''' <summary>
    ''' <para>Comment:- Returns datatable column's ordinal</para>
    ''' </summary>
    Public Shared Function GetColumnIndex(ByVal oBS As BindingSource, ByVal colNm As String) As Integer
        ' Returns the ordinal within the bound DataTable, or -1 when the name is missing or the
        ' source is not a DataTable; for example, with columns ID, Name and Qty, "Name" gives 1.
        If IsColumnExist(oBS, colNm) Then
            Return CType(oBS.DataSource, DataTable).Columns.IndexOf(colNm)
        Else : Return -1
        End If
    End Function

    ''' <summary>
    ''' Matches by the column's name, so a DataColumn taken from another table with the same name
    ''' still resolves to this table's ordinal.
    ''' </summary>
    Public Shared Function GetColumnIndex(ByVal oBS As BindingSource, ByVal col As DataColumn) As Integer
        If IsColumnExist(oBS, col) Then
            Return GetColumnIndex(oBS, col.ColumnName)
        Else : Return -1
        End If
    End Function

    ''' <summary>
    ''' <para>Comment:- Returns datarow (r) datatable column's ordinal</para>
    ''' </summary>
    Public Shared Function GetColumnIndex(ByVal r As DataRow, ByVal colNm As String) As Integer
        ' Looks the name up in the row's own table, giving -1 when it is absent, the same contract
        ' as the BindingSource overloads.
        If IsColumnExist(r, colNm) Then
            Return r.Table.Columns.IndexOf(colNm)
        Else : Return -1
        End If
    End Function

    ''' <summary>
    ''' <para>Comment:- Returns datatable colum</para>
    ''' </summary>
    Public Shared Function GetColumn(ByVal oBS As BindingSource, ByVal colNm As String) As DataColumn
        ' Any index above -1 has already been checked to exist, so the indexer below cannot go out
        ' of range.
        Dim i As Integer = GetColumnIndex(oBS, colNm)
        If i > -1 Then
            Return CType(oBS.DataSource, DataTable).Columns(i)
        Else : Return Nothing
        End If
    End Function

    ''' <summary>
    ''' <para>Comment:- Returns datarow (r) datatable column</para>
    ''' </summary>
    Public Shared Function GetColumn(ByVal r As DataRow, ByVal colNm As String) As DataColumn
        ' Used by the string overload of hasColumnChanged; a Nothing result there makes that
        ' overload return False.
        Dim i As Integer = GetColumnIndex(r, colNm)
        If i > -1 Then
            Return CType(r.Table, DataTable).Columns(i)
        Else : Return Nothing
        End If
    End Function

    ''' <summary>
    ''' <para>Obtains oBS.DataSource TypeOf DataTable</para>
    ''' </summary>
    ''' <remarks>'Obtains oBS.DataSource TypeOf DataTable</remarks>
    Public Shared Function GetTable(ByVal oBS As BindingSource) As DataTable
        ' The cast needs DataSource to be a DataTable or Nothing; any other data source type makes
        ' CType throw instead of returning Nothing.
        If IsValid(oBS) Then
            Return CType(oBS.DataSource, DataTable)
        Else : Return Nothing
        End If
    End Function

    ''' <summary>
    ''' <para>Obtains the TableName of oBS.DataSource TypeOf DataTable</para>
    ''' </summary>
    Public Shared Function GetTableName(ByVal oBS As BindingSource) As String
        ' An invalid source gives an empty string rather than Nothing.
        Dim t As DataTable = GetTable(oBS)
        If t IsNot Nothing Then
            Return CType(t, DataTable).TableName
        Else : Return ""
        End If
    End Function

    ''' <summary>
    ''' <para>BindinSource Comes with DataSource WHERE datasource is DataSet OR DataTable</para> 
    ''' </summary>
    Public Shared Function IsColumnExist(ByVal oBS As BindingSource, ByVal colNm As String) As Boolean
        ' All three checks must pass; a DataSet or any other data source falls through to the
        ' default False.
        If IsValid(oBS) Then
            If oBS.DataSource IsNot Nothing Then
                If TypeOf oBS.DataSource Is DataTable Then
                    Return CType(oBS.DataSource, DataTable).Columns.Contains(colNm)
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' <para>BindinSource Comes with DataSource WHERE datasource is DataSet OR DataTable</para> 
    ''' </summary>
    Public Shared Function IsColumnExist(ByVal oBS As BindingSource, ByVal col As DataColumn) As Boolean
        ' Needs a non-Nothing column, because its ColumnName is read before any check is made.
        Return IsColumnExist(oBS, col.ColumnName)
    End Function

    ''' <summary>
    ''' <para>BindinSource Comes with DataSource WHERE datasource is DataSet OR DataTable</para> 
    ''' </summary>
    Public Shared Function IsColumnExist(ByVal r As DataRow, ByVal col As DataColumn) As Boolean
        ' IndexOf(DataColumn) matches the column object itself, so a same-named column from
        ' another table gives False here, while the string overload would give True.
        Return r.Table.Columns.IndexOf(col) > -1
    End Function

    ''' <summary>
    ''' <para>BindinSource Comes with DataSource WHERE datasource is DataSet OR DataTable</para> 
    ''' </summary>
    Public Shared Function IsColumnExist(ByVal r As DataRow, ByVal colNm As String) As Boolean
        ' Column names are matched the way DataColumnCollection.Contains does it, so "name" can
        ' find a column called "Name".
        Return r.Table.Columns.Contains(colNm)
    End Function

    ''' <remarks>Check if Any Target Field has been changed (DataRow.Original vs DataRow.Current</remarks>
    Public Shared Function hasColumnChanged(ByVal row As DataRow, ByVal col As DataColumn,
                                            Optional ByVal bShowMessage As Boolean = False,
                                            Optional ByVal stringComparison As StringComparison = StringComparison.InvariantCultureIgnoreCase,
                                            Optional ByVal ignoreWhitespace As Boolean = False) As Boolean
        ' bResult means "values are equal"; the function returns its negation, so True means the
        ' field changed.
        Dim bResult As Boolean = True
        ' EndEdit moves a pending proposed value into Current, so an edit still open in a bound
        ' control is compared too.
        row.EndEdit()
        ' The row must have an Original version, so an Added row does not suit this check; that is
        ' why InsertCommand never calls it.
        If Not row.Item(col, DataRowVersion.Original) Is DBNull.Value Then
            If Not row.Item(col, DataRowVersion.Current) Is DBNull.Value Then
                Dim fOriginal As String = row.Item(col, DataRowVersion.Original).ToString
                Dim fCurrent As String = row.Item(col, DataRowVersion.Current).ToString
                ' With trimming on, " 5" and "5" compare equal; with it off they count as a
                ' change.
                If ignoreWhitespace Then
                    fOriginal = fOriginal.Trim
                    fCurrent = fCurrent.Trim
                End If
                ' Both sides are compared as text; under the default InvariantCultureIgnoreCase,
                ' "abc" against "ABC" counts as unchanged, so the function returns False.
                bResult = fOriginal.Equals(fCurrent, stringComparison)
                ' This debug aid shows True when the field changed, then the original and current
                ' text, with the column name as caption.
                If bShowMessage Then MessageBox.Show((Not bResult).ToString & vbNewLine & vbNewLine & fOriginal & vbNewLine & fCurrent, col.ColumnName)
            Else
                ' A value that is now DBNull where the original was not counts as a change.
                bResult = False
            End If
        Else
            ' When the original is DBNull, the field is unchanged only if the current value is
            ' DBNull as well; null to 7 gives bResult False and a return of True.
            bResult = row.Item(col, DataRowVersion.Current) Is DBNull.Value
        End If
        Return Not bResult
    End Function

    ''' <remarks>Check if Any Target Field has been changed (DataRow.Original vs DataRow.Current</remarks>
    Public Shared Function hasColumnChanged(ByVal row As DataRow, ByVal colNm As String,
                                            Optional ByVal bShowMessage As Boolean = False,
                                            Optional ByVal stringComparison As StringComparison = StringComparison.InvariantCultureIgnoreCase,
                                            Optional ByVal ignoreWhitespace As Boolean = False) As Boolean
        ' An unknown column name gives Nothing here, and the function then returns the default
        ' False, meaning "not changed".
        Dim Col As DataColumn = GetColumn(row, colNm)
        If Col IsNot Nothing Then
            Return hasColumnChanged(row, Col, bShowMessage, stringComparison, ignoreWhitespace)
        End If
    End Function

    ''' <remarks>Check if Any Target Field has been changed (DataRow.Original vs DataRow.Current</remarks>
    Public Shared Function hasColumnChanged(ByVal oBS As BindingSource, ByVal col As DataColumn,
                                            Optional ByVal bShowMessage As Boolean = False,
                                            Optional ByVal stringComparison As StringComparison = StringComparison.InvariantCultureIgnoreCase,
                                            Optional ByVal ignoreWhitespace As Boolean = False) As Boolean
        ' With no current item the result is the default False; otherwise the current
        ' DataRowView's Row is compared by the DataRow overload.
        If IsCurrent(oBS) Then
            Return hasColumnChanged(CType(oBS.Current.Row, DataRow), col, bShowMessage, stringComparison, ignoreWhitespace)
        End If
    End Function

    ''' <remarks>Check if Any Target Field has been changed (DataRow.Original vs DataRow.Current</remarks>
    Public Shared Function hasColumnChanged(ByVal oBS As BindingSource, ByVal colNm As String,
                                            Optional ByVal bShowMessage As Boolean = False,
                                            Optional ByVal stringComparison As StringComparison = StringComparison.InvariantCultureIgnoreCase,
                                            Optional ByVal ignoreWhitespace As Boolean = False) As Boolean
        If IsCurrent(oBS) Then
            Return hasColumnChanged(CType(oBS.Current.Row, DataRow), colNm, bShowMessage, stringComparison, ignoreWhitespace)
        End If
    End Function

#End Region

    ''' <summary>
    ''' <para>Row Related Subs and Functions</para> 
    ''' </summary>
    Public NotInheritable Class RowCurrent
        ''' <summary>
        ''' <para>Check if Current Row "RowState = DataRowState.Modified"</para>
        ''' <para>oBS.End.Edit it cuz RowState is related to enUS local computer. Ie. running on run on CULTURE (RegionalSettings) other than enUS has problem with DataRowState Modified</para>
        ''' </summary>
        Public Shared Function IsRowUpdatable(ByVal oBS As BindingSource) As Boolean
            ' Passing False makes a missing current row report Detached rather than 0, so the
            ' comparison gives False; CurrentRowState also ends the pending edit before the state
            ' is read.
            Return RowState.CurrentRowState(oBS, False) = DataRowState.Modified
        End Function

        ''' <summary>
        ''' <para>Check if Current Row "RowState = DataRowState.Modified" and colNm (Target Field) fields is Changed</para>
        ''' <para>oBS.End.Edit it cuz RowState is related to enUS local computer. Ie. running on run on CULTURE (RegionalSettings) other than enUS has problem with DataRowState Modified</para>
        ''' </summary>
        Public Shared Function IsFieldUpdatable(ByVal oBS As BindingSource, ByVal colNm As String) As Boolean
            ' Only a Modified row is checked field by field; any other state, Added included,
            ' returns the default False.
            If RowState.CurrentRowState(oBS, False) = DataRowState.Modified Then
                Return hasColumnChanged(oBS, colNm)
            End If
        End Function

        ''' <summary>
        ''' <para>Row having modified then builds and shows the row saving script </para>
        ''' </summary>
        Public Shared Function InteligentSave(ByVal oBS As BindingSource, Optional ByVal saveDbTyp As eDataBaseTyp = eDataBaseTyp.MDB) As Boolean
            ' Builds the script for just the current row and shows it; nothing is executed, and
            ' the Boolean result is never assigned.
            If IsCurrent(oBS) Then
                Dim drv As DataRow = CType(oBS.Current.Row, DataRow) : Dim cScript As String = ""
                ' The caption uses the row's 1-based position in the table's Rows, not its
                ' position in the BindingSource; table index 0 shows "Row = 1".
                Dim rndx As Integer = drv.Table.Rows.IndexOf(drv)
                ' Added rows get an INSERT; rows holding both Original and Current versions
                ' (Modified or Unchanged) get an UPDATE, which comes back empty for Unchanged
                ' rows.
                If drv.RowState = DataRowState.Added Then
                    cScript = Scripts.InsertCommand(drv, saveDbTyp)
                    MessageBox.Show(cScript, "Row = " & (rndx + 1).ToString)
                ElseIf drv.HasVersion(DataRowVersion.Original) AndAlso drv.HasVersion(DataRowVersion.Current) Then
                    cScript = Scripts.UpdateCommand(drv, saveDbTyp)
                    MessageBox.Show(cScript, "Row = " & (rndx + 1).ToString)
                End If
            End If
        End Function
    End Class

    ''' <summary>
    ''' <para>Rows Related Subs and Functions</para> 
    ''' </summary>
    Public NotInheritable Class RowsAll

        ''' <remarks>Check is iteam member of oBS is stated "Modified"</remarks>
        Public Shared Function IsRowsUpdatable(ByVal oBS As BindingSource) As Boolean
            ' The decision is left wholly to ByDataView.IsUpdatable for this source.
            Return ByDataView.IsUpdatable(oBS)
        End Function

        ''' <summary>
        ''' <para>if any one row of global DataView of oBS having RowState = DataRowState.Modified In CurrentRow or below (of oBS.LIST) then Do all changed rows Saving script </para>
        ''' </summary>
        Public Shared Function InteligentSave(ByVal oBS As BindingSource, Optional ByVal bCurrentToEnd As Boolean = False, Optional ByVal saveDbTyp As eDataBaseTyp = eDataBaseTyp.MDB) As Boolean
            ' Walks every item of the BindingSource in its own (sorted or filtered) order and
            ' shows one script per Added or versioned row.
            If IsValid(oBS) Then
                Dim nInsert As Integer = 0, nUpdate As Integer = 0
                ' -100 is a sentinel meaning "no start bound"; it is replaced only when
                ' bCurrentToEnd is set and a current item exists.
                Dim drCurrent As DataRow = Nothing : Dim ndxCurrent As Integer = -100
                If bCurrentToEnd Then
                    If oBS.Current IsNot Nothing Then
                        drCurrent = CType(oBS.Current, DataRowView).Row
                        ndxCurrent = oBS.Position
                    End If
                End If

                ' The loop needs each item to be a DataRowView, which holds when the source is
                ' bound to a DataTable.
                For Each drv As DataRowView In oBS
                    Dim dr As DataRow = drv.Row : Dim cScript As String = ""
                    Dim rndx As Integer = dr.Table.Rows.IndexOf(dr)
                    ' With bCurrentToEnd and Position 3, items 0 to 2 are skipped and items from 3
                    ' onward are scripted.
                    If ndxCurrent <> -100 AndAlso oBS.IndexOf(drv) < ndxCurrent Then
                        Continue For
                    End If
                    ' InsertCommand itself ends the row's edit; an empty script is still shown but
                    ' is not counted.
                    If dr.RowState = DataRowState.Added Then
                        cScript = Scripts.InsertCommand(dr, saveDbTyp) : If Not IsEmpty(cScript) Then nInsert += 1
                        MessageBox.Show(cScript, "Row = " & (rndx + 1).ToString)
                    ElseIf dr.HasVersion(DataRowVersion.Original) AndAlso dr.HasVersion(DataRowVersion.Current) Then
                        cScript = Scripts.UpdateCommand(dr, saveDbTyp) : If Not IsEmpty(cScript) Then nUpdate += 1
                        MessageBox.Show(cScript, "Row = " & (rndx + 1).ToString)
                    End If
                Next
            End If
        End Function

        ''' <remarks>Returns the key values of the modified rows of oBS</remarks>
        Public Shared Function UpdatableKeyList(ByVal oBS As BindingSource, Optional ByVal cKeyField As String = "") As List(Of Object)
            ' An empty source returns Nothing rather than an empty list, so callers must test for
            ' Nothing.
            If oBS.Count > 0 Then
                ' Committing the pending edit first lets a row that is being edited show up as
                ' Modified in the view below.
                oBS.EndEdit()
                UpdatableKeyList = New List(Of Object)
                Dim dt As DataTable = GetTable(oBS)
                ' An empty cKeyField falls back to the KeyField extended property of the bound
                ' table.
                If IsEmpty(cKeyField) Then cKeyField = CType(DExtendedProps.GetProperties(dt, eDataTableExtendedProperties.KeyField), String)
                ' This is a new view over the whole table, so the BindingSource's filter and sort
                ' are not applied.
                Dim rsView As New DataView(dt)
                ' ModifiedCurrent keeps only Modified rows; Added, Deleted and Unchanged rows give
                ' no key.
                rsView.RowStateFilter = DataViewRowState.ModifiedCurrent
                ' Writes every cell of every modified row to the debug output, with the column
                ' name as category; this has no effect on the result.
                For Each drv As DataRowView In rsView
                    For Each col As DataColumn In rsView.Table.Columns
                        Dim cIndex As Integer = rsView.Table.Columns.IndexOf(col)
                        If cIndex > -1 Then System.Diagnostics.Debug.WriteLine(drv(col.ColumnName).ToString, col.ColumnName)
                    Next

                Next
                ' Keys are added in view order, one per modified row, and duplicates are kept as
                ' they are.
                For i As Integer = 0 To rsView.Count - 1
                    UpdatableKeyList.Add(rsView.Item(i).Item(cKeyField))
                Next
            End If
        End Function

        ''' <summary>
        ''' <para>Comment:-Returns Global DataView of oBS (Datasource as DataTable TypeOf DataTable)</para>
        ''' <para>Use: DataView globDV = BS.RowsAll.GetDataView(oBS)</para>
        ''' </summary>
        Public Shared Function GetDataView(ByVal oBS As BindingSource, Optional ByVal rowState As DataViewRowState = DataViewRowState.ModifiedCurrent) As DataView
            ' The default filter passed on is ModifiedCurrent, the same filter UpdatableKeyList
            ' uses.
            Return ByDataView.GetDataView(oBS, rowState)
        End Function

        ''' <remarks>'Get the Global DataView rowState row count as per args</remarks>
        Public Shared Function Count(ByVal oBS As BindingSource, Optional ByVal rowState As DataViewRowState = DataViewRowState.ModifiedCurrent) As Integer
            ' Counts through ByDataView with the same ModifiedCurrent default as GetDataView.
            Return ByDataView.Count(oBS, rowState)
        End Function

    End Class


    ''' <summary>
    ''' <para>Get Current Table Rows RowState </para> 
    ''' </summary>
    Public NotInheritable Class RowState
        ''' <remarks>Return Any Table Row RowState </remarks>
        Public Shared Function AnyRowState(ByVal r As DataRow, Optional ByVal bNothingForNon As Boolean = True) As DataRowState
            ' A Nothing row fails this test; every real row gets EndEdit and then its state.
            If TypeOf r Is DataRow Then
                ' EndEdit is called first so a pending edit is already reflected in the state that
                ' is returned.
                Dim dr As DataRow = r : dr.EndEdit()
                Return dr.RowState
            Else
                ' Nothing converts to DataRowState 0, which matches no member, so an equality test
                ' against any real state is False; with bNothingForNon False the caller gets
                ' Detached.
                If bNothingForNon Then Return Nothing
                Return DataRowState.Detached
            End If
        End Function

        ''' <remarks>Return oBS.Current Table Row RowState </remarks>
        Public Shared Function CurrentRowState(ByVal oBS As BindingSource, Optional ByVal bNothingForNon As Boolean = True) As DataRowState
            ' Current.row is resolved late-bound at run time, so Current must expose a Row
            ' property, as a DataRowView does.
            If BS.IsCurrent(oBS) Then
                Return AnyRowState(oBS.Current.row, bNothingForNon)
            Else
                If bNothingForNon Then Return Nothing
                Return DataRowState.Detached
            End If
        End Function
    End Class

    ''' <summary>
    ''' <para>Returns Sql Script String for insert update delete statement</para> 
    ''' </summary>
    Public NotInheritable Class Scripts
        ''' <summary>
        ''' Returns "" unless there is a current row, a key value and at least one changed column;
        ''' otherwise it returns UPDATE, SET and WHERE text for the current row.
        ''' </summary>
        Public Shared Function UpdateCommand(ByVal oBS As BindingSource, Optional ByVal saveDbTyp As eDataBaseTyp = eDataBaseTyp.MDB) As String
            If IsCurrent(oBS) Then
                ' EndEdit makes the current values final before the key and the column versions
                ' are read.
                Dim cSet As String = "" : Dim cValue As String = "" : oBS.EndEdit() : Dim Script As String = "" : Dim cWhere As String = ""
                ' A Nothing key leaves cWhere empty, and the Return "" below stops the script
                ' there.
                Dim keyValue As Object = GetKeyValue(oBS)
                If keyValue IsNot Nothing Then
                    Dim cKeyField As String = GetKeyField(oBS)
                    ' IIf evaluates both arms, so ToSave runs for every key, but only String keys
                    ' use its result; key ID = 42 gives " WHERE ID = 42".
                    cWhere = " WHERE " & cKeyField & " = " & IIf(TypeOf keyValue Is String, ToSave(keyValue.ToString), keyValue.ToString)
                End If
                If IsEmpty(cWhere) Then Return ""
                Script = "UPDATE " & CType(oBS.Current, DataRowView).Row.Table.TableName & vbNewLine
                Script &= " SET " & vbNewLine
                With oBS.Current
                    ' Rows with nothing to save give an empty script.
                    If .row.RowState = DataRowState.Unchanged Then
                        Return ""
                    Else
                        For Each col As DataColumn In .row.Table.Columns
                            ' Only columns whose text differs from the Original version go into
                            ' SET, the key column included if it changed.
                            If hasColumnChanged(oBS, col) Then
                                cSet &= IIf(IsEmpty(cSet), "", ", ") & col.ColumnName & " = "
                                ' VersionData.Current yields Nothing when the row has no Current
                                ' version, and Nothing matches none of the TypeOf branches below.
                                Dim cell = VersionData.Current(.Row, col)
                                ' Strings go through ToSave; dates at midnight go through the date
                                ' form, other dates through the form with the True flag, DBNull
                                ' becomes null, and anything else becomes its trimmed ToString.
                                If TypeOf cell Is String Then
                                    cValue &= IIf(IsEmpty(cValue), "", ", ") & ToSave(cell.ToString)
                                    cSet &= ToSave(cell.ToString)

                                ElseIf TypeOf cell Is Date AndAlso CType(cell, Date).TimeOfDay = TimeSpan.Zero Then
                                    If saveDbTyp <> eDataBaseTyp.MDB Then
                                        cValue &= IIf(IsEmpty(cValue), "", ", ") & oLIB.Dates.ToSaveSql(cell)
                                        cSet &= oLIB.Dates.ToSaveSql(cell)

                                    Else
                                        cValue &= IIf(IsEmpty(cValue), "", ", ") & oLIB.Dates.ToSave(cell)
                                        cSet &= oLIB.Dates.ToSave(cell)
                                    End If
                                ElseIf TypeOf cell Is DateTime Then
                                    If saveDbTyp <> eDataBaseTyp.MDB Then
                                        cValue &= IIf(IsEmpty(cValue), "", ", ") & oLIB.Dates.ToSaveSql(cell, True)
                                        cSet &= oLIB.Dates.ToSaveSql(cell, True)
                                    Else
                                        cValue &= IIf(IsEmpty(cValue), "", ", ") & oLIB.Dates.ToSave(cell, True)
                                        cSet &= oLIB.Dates.ToSave(cell, True)
                                    End If
                                ElseIf TypeOf cell Is DBNull Then
                                    cValue &= IIf(IsEmpty(cValue), "", ", ") & "null"
                                    cSet &= "null"
                                Else
                                    ' Numbers and other values use their ToString form, so the
                                    ' current culture's format applies; Qty 5 and Price 2.5 give
                                    ' "Qty = 5, Price = 2.5".
                                    cValue &= IIf(IsEmpty(cValue), "", ", ") & cell.ToString.Trim
                                    cSet &= cell.ToString.Trim
                                End If
                            End If
                        Next
                    End If
                    ' In this single-line If, the Else covers both statements, so the SET list and
                    ' the WHERE clause are appended only when some column changed.
                    If IsEmpty(cSet) Then Script = "" Else Script &= cSet & vbNewLine : Script &= cWhere
                End With
                Return Script
            End If
            Return ""
        End Function

        ''' <summary>
        ''' Same builder as the BindingSource overload, but for any DataRow, using the row's own
        ''' table for the key and the column list.
        ''' </summary>
        Public Shared Function UpdateCommand(ByVal r As DataRow, Optional ByVal saveDbTyp As eDataBaseTyp = eDataBaseTyp.MDB) As String
            If TypeOf r Is DataRow Then
                r.EndEdit()
                Dim cSet As String = "" : Dim cValue As String = "" : Dim Script As String = "" : Dim cWhere As String = ""
                Dim keyValue As Object = GetKeyValue(r)
                If keyValue IsNot Nothing Then
                    Dim cKeyField As String = GetKeyField(r.Table)
                    ' The key and its column come from the table's extended properties through
                    ' GetKeyValue and GetKeyField.
                    cWhere = " WHERE " & cKeyField & " = " & IIf(TypeOf keyValue Is String, ToSave(keyValue.ToString), keyValue.ToString)
                End If
                If IsEmpty(cWhere) Then Return ""
                Script = "UPDATE " & r.Table.TableName & vbNewLine
                Script &= " SET " & vbNewLine
                With r
                    ' Unchanged rows give no script, even though they hold both versions.
                    If .RowState = DataRowState.Unchanged Then
                        Return ""
                    Else
                        For Each col As DataColumn In .Table.Columns
                            ' Each hasColumnChanged call ends the row's edit again and compares
                            ' Original with Current as text, as in the overload above.
                            If hasColumnChanged(r, col) Then
                                cSet &= IIf(IsEmpty(cSet), "", ", ") & col.ColumnName & " = "
                                Dim cell = VersionData.Current(r, col)
                                If TypeOf cell Is String Then
                                    cValue &= IIf(IsEmpty(cValue), "", ", ") & ToSave(cell.ToString)
                                    cSet &= ToSave(cell.ToString)

                                ElseIf TypeOf cell Is Date AndAlso CType(cell, Date).TimeOfDay = TimeSpan.Zero Then
                                    If saveDbTyp <> eDataBaseTyp.MDB Then
                                        cValue &= IIf(IsEmpty(cValue), "", ", ") & oLIB.Dates.ToSaveSql(cell)
                                        cSet &= oLIB.Dates.ToSaveSql(cell)

                                    Else
                                        cValue &= IIf(IsEmpty(cValue), "", ", ") & oLIB.Dates.ToSave(cell)
                                        cSet &= oLIB.Dates.ToSave(cell)
                                    End If
                                ElseIf TypeOf cell Is DateTime Then
                                    If saveDbTyp <> eDataBaseTyp.MDB Then
                                        cValue &= IIf(IsEmpty(cValue), "", ", ") & oLIB.Dates.ToSaveSql(cell, True)
                                        cSet &= oLIB.Dates.ToSaveSql(cell, True)
                                    Else
                                        cValue &= IIf(IsEmpty(cValue), "", ", ") & oLIB.Dates.ToSave(cell, True)
                                        cSet &= oLIB.Dates.ToSave(cell, True)
                                    End If
                                ElseIf TypeOf cell Is DBNull Then
                                    cValue &= IIf(IsEmpty(cValue), "", ", ") & "null"
                                    cSet &= "null"
                                Else
                                    cValue &= IIf(IsEmpty(cValue), "", ", ") & cell.ToString.Trim
                                    cSet &= cell.ToString.Trim
                                End If
                            End If
                        Next
                    End If
                    ' As above, the Else covers both statements, so a row with no changed column
                    ' yields an empty string.
                    If IsEmpty(cSet) Then Script = "" Else Script &= cSet & vbNewLine : Script &= cWhere
                End With
                Return Script
            End If
            Return ""
        End Function

        ''' <summary>
        ''' Builds an INSERT for the current row only when it is Added; any other state leaves the
        ''' column list empty and so returns "".
        ''' </summary>
        Public Shared Function InsertCommand(ByVal oBS As BindingSource, Optional ByVal saveDbTyp As eDataBaseTyp = eDataBaseTyp.MDB) As String
            If IsCurrent(oBS) Then
                oBS.EndEdit()

                ' Assigning to the function name sets the return value, which the later
                ' assignments keep extending or reset to "".
                InsertCommand = ""
                ' The key column found here is left out of the column and value lists.
                Dim cKeyField As String = GetKeyField(oBS)
                InsertCommand = "INSERT INTO " & CType(oBS.Current, DataRowView).Row.Table.TableName & vbNewLine

                Dim cValue As String = "" : Dim cField As String = ""
                With oBS.Current
                    ' An Added row has no Original version, so the values are read through
                    ' VersionData.Current and hasColumnChanged is not used.
                    If .row.RowState = DataRowState.Added Then
                        For Each col As DataColumn In .row.Table.Columns
                            ' The name test ignores case, so a key field named "id" also skips a
                            ' column named "ID".
                            If Not IsEmpty(cKeyField) AndAlso col.ColumnName.ToLower.Equals(cKeyField.ToLower) Then

                            Else
                                cField &= IIf(IsEmpty(cField), "", ", ") & col.ColumnName
                                ' Column and value lists grow in step, so the nth name lines up
                                ' with the nth value.
                                Dim cell = VersionData.Current(.Row, col)
                                If TypeOf cell Is String Then
                                    cValue &= IIf(IsEmpty(cValue), "", ", ") & ToSave(cell.ToString)

                                ElseIf TypeOf cell Is Date AndAlso CType(cell, Date).TimeOfDay = TimeSpan.Zero Then
                                    If saveDbTyp <> eDataBaseTyp.MDB Then
                                        cValue &= IIf(IsEmpty(cValue), "", ", ") & oLIB.Dates.ToSaveSql(cell)
                                    Else
                                        cValue &= IIf(IsEmpty(cValue), "", ", ") & oLIB.Dates.ToSave(cell)
                                    End If
                                ElseIf TypeOf cell Is DateTime Then
                                    If saveDbTyp <> eDataBaseTyp.MDB Then
                                        cValue &= IIf(IsEmpty(cValue), "", ", ") & oLIB.Dates.ToSaveSql(cell, True)
                                    Else
                                        cValue &= IIf(IsEmpty(cValue), "", ", ") & oLIB.Dates.ToSave(cell, True)
                                    End If
                                ElseIf TypeOf cell Is DBNull Then
                                    cValue &= IIf(IsEmpty(cValue), "", ", ") & "null"
                                Else
                                    cValue &= IIf(IsEmpty(cValue), "", ", ") & cell.ToString.Trim
                                End If
                            End If
                        Next
                    End If

                    ' Only the key column, or a non-Added row, leaves cField empty and gives "".
                    If IsEmpty(cField) Then InsertCommand = "" Else InsertCommand &= "(" & cField & ")" & vbNewLine
                    ' For table T with key ID and Qty = 3 the text reads "INSERT INTO T", then
                    ' "(Name, Qty)", then " VALUES(", the values, and ")", each on its own line.
                    If IsEmpty(cValue) Then
                        InsertCommand = ""
                    Else
                        InsertCommand &= " VALUES(" & vbNewLine
                        InsertCommand &= cValue & vbNewLine
                        InsertCommand &= ")"
                    End If
                End With
            Else
                Return ""
            End If
        End Function

        ''' <summary>
        ''' DataRow form of the INSERT builder, used by both InteligentSave methods; a Nothing row
        ''' returns "".
        ''' </summary>
        Public Shared Function InsertCommand(ByVal r As DataRow, Optional ByVal saveDbTyp As eDataBaseTyp = eDataBaseTyp.MDB) As String
            If TypeOf r Is DataRow Then
                r.EndEdit()
                InsertCommand = ""
                Dim cKeyField As String = GetKeyField(r.Table)
                InsertCommand = "INSERT INTO " & r.Table.TableName & vbNewLine

                Dim cValue As String = "" : Dim cField As String = ""
                With r
                    ' Rows in any state other than Added produce no columns, and the empty-list
                    ' checks below then return "".
                    If .RowState = DataRowState.Added Then
                        For Each col As DataColumn In .Table.Columns
                            ' As in the BindingSource overload, the key column is dropped by a
                            ' comparison that ignores case.
                            If Not IsEmpty(cKeyField) AndAlso col.ColumnName.ToLower.Equals(cKeyField.ToLower) Then

                            Else
                                cField &= IIf(IsEmpty(cField), "", ", ") & col.ColumnName
                                Dim cell = VersionData.Current(r, col)
                                If TypeOf cell Is String Then
                                    cValue &= IIf(IsEmpty(cValue), "", ", ") & ToSave(cell.ToString)

                                ElseIf TypeOf cell Is Date AndAlso CType(cell, Date).TimeOfDay = TimeSpan.Zero Then
                                    If saveDbTyp <> eDataBaseTyp.MDB Then
                                        cValue &= IIf(IsEmpty(cValue), "", ", ") & oLIB.Dates.ToSaveSql(cell)
                                    Else
                                        cValue &= IIf(IsEmpty(cValue), "", ", ") & oLIB.Dates.ToSave(cell)
                                    End If
                                ElseIf TypeOf cell Is DateTime Then
                                    If saveDbTyp <> eDataBaseTyp.MDB Then
                                        cValue &= IIf(IsEmpty(cValue), "", ", ") & oLIB.Dates.ToSaveSql(cell, True)
                                    Else
                                        cValue &= IIf(IsEmpty(cValue), "", ", ") & oLIB.Dates.ToSave(cell, True)
                                    End If
                                ElseIf TypeOf cell Is DBNull Then
                                    cValue &= IIf(IsEmpty(cValue), "", ", ") & "null"
                                Else
                                    cValue &= IIf(IsEmpty(cValue), "", ", ") & cell.ToString.Trim
                                End If
                            End If
                        Next
                    End If

                    ' The column list and the VALUES list must both be non-empty for any text to
                    ' be returned.
                    If IsEmpty(cField) Then InsertCommand = "" Else InsertCommand &= "(" & cField & ")" & vbNewLine
                    If IsEmpty(cValue) Then
                        InsertCommand = ""
                    Else
                        InsertCommand &= " VALUES(" & vbNewLine
                        InsertCommand &= cValue & vbNewLine
                        InsertCommand &= ")"
                    End If
                End With
            Else
                Return ""
            End If
        End Function

        ''' <summary>
        ''' Picks the builder from the current row's state: Added gives an INSERT, and a row with
        ''' Original and Current versions gives an UPDATE.
        ''' </summary>
        Public Shared Function InteligentScript(ByVal oBS As BindingSource, Optional ByVal saveDbTyp As eDataBaseTyp = eDataBaseTyp.MDB) As String
            If IsCurrent(oBS) Then
                With oBS.Current
                    ' Added is checked first because such a row has no Original version and would
                    ' otherwise fail the next test.
                    If .row.RowState = DataRowState.Added Then
                        Return InsertCommand(oBS, saveDbTyp)
                    ' A Deleted row has no Current version and a Detached row has no Original
                    ' version, so both fall through to "".
                    ElseIf .row.HasVersion(DataRowVersion.Original) AndAlso .row.HasVersion(DataRowVersion.Current) Then
                        Return UpdateCommand(oBS, saveDbTyp)
                    End If
                End With
            End If
            Return ""
        End Function
    End Class

    ''' <summary>
    ''' <para>Different Version of DataTable.DataRow's Value OR Get the current Index of dataview corresponding to oBS.CurrentKeyField</para> 
    ''' </summary>
    Public NotInheritable Class VersionData
        Private Sub eg_usage()
            Dim myBS As New DataTable
            Dim r As DataRow = myBS.AsEnumerable(0)
            r.EndEdit()
            If r.HasVersion(DataRowVersion.Proposed) Then
                If r.Item(0, DataRowVersion.Current) Is r.Item(0, DataRowVersion.Proposed) Then
                    r.CancelEdit()
                Else
                    r.AcceptChanges()
                End If
            End If
        End Sub

        ''' <remarks>Return the Value of Any Version upon dataVersion valid state</remarks>
        Public Shared Function AnyVersion(ByVal r As DataRow, ByVal col As DataColumn, ByVal dataVersion As DataRowVersion) As Object
            ' A missing version returns Nothing instead of raising, for example Original on an
            ' Added row or Current on a Deleted row.
            If r.HasVersion(dataVersion) Then Return r.Item(col, dataVersion)
        End Function

        ''' <remarks>Return the Value of Any Version upon dataVersion valid state</remarks>
        Public Shared Function AnyVersion(ByVal oBS As BindingSource, ByVal col As DataColumn, ByVal dataVersion As DataRowVersion) As Object
            ' No current item also yields Nothing, the same as a missing version.
            If IsCurrent(oBS) Then Return BS.VersionData.AnyVersion(CType(oBS.Current.row, DataRow), col, dataVersion)
        End Function

        ''' <remarks>Return the Value of Any Version upon dataVersion valid state</remarks>
        Public Shared Function AnyVersion(ByVal oBS As BindingSource, ByVal colNm As String, ByVal dataVersion As DataRowVersion) As Object
            ' An unknown name, or a source that is not a DataTable, gives Nothing, so no version
            ' is read.
            Dim col As DataColumn = BS.GetColumn(oBS, colNm)
            If col IsNot Nothing Then Return AnyVersion(oBS, col, dataVersion)
        End Function

        ''' <remarks>Return the Value of DataRowVersion.Original</remarks>
        Public Shared Function Original(ByVal r As DataRow, ByVal col As DataColumn) As Object
            ' Nothing for an Added row, because such a row has no Original version yet.
            Return AnyVersion(r, col, DataRowVersion.Original)
        End Function

        ''' <remarks>Return the Value of DataRowVersion.Original</remarks>
        Public Shared Function Original(ByVal oBS As BindingSource, ByVal col As DataColumn) As Object
            Return AnyVersion(oBS, col, DataRowVersion.Original)
        End Function

        ''' <remarks>Return the Value of DataRowVersion.Original</remarks>
        Public Shared Function Original(ByVal oBS As BindingSource, ByVal colNm As String) As Object
            Return AnyVersion(oBS, colNm, DataRowVersion.Original)
        End Function

        ''' <remarks>Return the Value of DataRowVersion.Current</remarks>
        Public Shared Function Current(r As DataRow, col As DataColumn) As Object
            ' The script builders read cells through this, so a missing Current version gives
            ' Nothing rather than an exception.
            Return AnyVersion(r, col, DataRowVersion.Current)
        End Function

        ''' <remarks>Return the Value of DataRowVersion.Current</remarks>
        Public Shared Function Current(oBS As BindingSource, col As DataColumn) As Object
            Return AnyVersion(oBS, col, DataRowVersion.Current)
        End Function

        ''' <remarks>Return the Value of DataRowVersion.Current</remarks>
        Public Shared Function Current(oBS As BindingSource, colNm As String) As Object
            Return AnyVersion(oBS, colNm, DataRowVersion.Current)
        End Function
    End Class
End Class
End Namespace
