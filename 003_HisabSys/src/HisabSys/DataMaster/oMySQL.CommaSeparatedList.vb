' Reads column metadata from a table's schema and turns field lists into the comma-separated text
' used to build SQL. Column schemas come from FillSchema on a SELECT against the table, which
' fetches column definitions without filling rows. ListOfColumnNames joins those names and
' GetColumnInfo picks one column out. The remaining members forward to FieldListAll with the
' database type fixed to MySQL, and their shorter overloads fill in an empty field list and
' bExclude False.
Imports System.Data.Odbc

Namespace HisabSys.DataMaster

Partial Public Class oMySQL
    Public NotInheritable Class CommaSeparatedList
        ''' <summary>
        ''' Returns Nothing when tbName is empty; otherwise returns the columns of an empty
        ''' DataTable whose schema FillSchema copied from SELECT * on the table.
        ''' </summary>
        Private Shared Function getColumns(ByVal tbName As String, ByVal oConn As OdbcConnection) As DataColumnCollection
            getColumns = Nothing
            If (Not getColumns Is Nothing) Or tbName = "" Then
                Return getColumns
            End If
            Dim cSql As String = "SELECT * FROM " + tbName
            Dim oDa As OdbcDataAdapter = New OdbcDataAdapter()
            oDa.SelectCommand = New OdbcCommand(cSql, oConn)
            Dim schemaTable As DataTable = New DataTable()

            ' Invariant locale keeps culture-sensitive string comparisons on the schema table
            ' independent of the machine's regional settings.
            schemaTable.Locale = System.Globalization.CultureInfo.InvariantCulture
            oDa.FillSchema(schemaTable, SchemaType.Source)
            getColumns = schemaTable.Columns()
            Return getColumns
        End Function

        ''' <summary>
        ''' Joins the column names in schema order with a comma and space between them, for example
        ''' id, name, price.
        ''' </summary>
        Public Shared Function ListOfColumnNames(ByVal tbName As String, ByVal oConn As OdbcConnection) As String
            '  http://www.citeworld.com/app-development/2374/using-ado-net-to-extract-a-field-list-from-a-database-s-tables/
            ListOfColumnNames = Nothing
            If (Not ListOfColumnNames Is Nothing) Then
                Return ListOfColumnNames
            End If

            Dim sb As New System.Text.StringBuilder()
            ' Start building CSV string
            Dim isFirst As Boolean = True
            For Each column As DataColumn In getColumns(tbName, oConn)
                If Not isFirst Then sb.Append(", ")
                sb.Append(column.ColumnName)
                isFirst = False
            Next
            ListOfColumnNames = sb.ToString()
            Return ListOfColumnNames
        End Function


        ''' <summary>
        ''' Same as getColumns, except that a non-empty fldNm selects only that column, so the
        ''' collection normally holds just that one.
        ''' </summary>
        Private Shared Function getColumn(ByVal tbName As String, ByVal fldNm As String, ByVal oConn As OdbcConnection) As DataColumnCollection
            getColumn = Nothing
            If (Not getColumn Is Nothing) Or tbName = "" Then
                Return getColumn
            End If
            Dim cSql As String = "SELECT * FROM " + tbName
            If fldNm.Length > 0 Then
                cSql = "SELECT " + fldNm + " FROM " + tbName
            End If

            Dim oDa As OdbcDataAdapter = New OdbcDataAdapter()
            oDa.SelectCommand = New OdbcCommand(cSql, oConn)
            Dim schemaTable As DataTable = New DataTable()

            schemaTable.Locale = System.Globalization.CultureInfo.InvariantCulture
            oDa.FillSchema(schemaTable, SchemaType.Source)
            getColumn = schemaTable.Columns()
            Return getColumn

        End Function
        Public Shared Function getColumn(ByVal tbName As String, ByVal fldNm As String, ByVal eConString As eConnString) As DataColumnCollection
            ' The connection arrives already open from getNewConnection, and FillSchema leaves an
            ' open connection as it found it.
            Dim oConn As OdbcConnection = oMySQL.getNewConnection(eConString)
            Return getColumn(tbName, fldNm, oConn)
        End Function
        Public Shared Function getColumn(ByVal tbName As String, ByVal fldNm As String, ByVal connString As String) As DataColumnCollection
            Dim oConn As OdbcConnection = oMySQL.getNewConnection(connString)
            Return getColumn(tbName, fldNm, oConn)
        End Function

        ''' <summary>
        ''' Returns the first column whose name contains fldNm, ignoring case, or Nothing if none
        ''' does. With fldNm id a column named user_id matches. With an empty fldNm the query
        ''' selects every column and the first is returned, since every name contains the empty
        ''' string.
        ''' </summary>
        Public Shared Function GetColumnInfo(ByVal tbName As String, ByVal fldNm As String, ByVal connString As String) As DataColumn
            GetColumnInfo = Nothing

            Dim dCols As DataColumnCollection = getColumn(tbName, fldNm, connString)
            For Each dCol As DataColumn In dCols
                If dCol.ColumnName.ToString.ToLower.Contains(fldNm.ToLower) Then
                    Return dCol
                End If
            Next
        End Function
        Public Shared Function GetColumnInfo(ByVal tbName As String, ByVal fldNm As String, ByVal eConString As eConnString) As DataColumn
            GetColumnInfo = Nothing
            Dim dCols As DataColumnCollection = getColumn(tbName, fldNm, eConString)
            For Each dCol As DataColumn In dCols
                If dCol.ColumnName.ToString.ToLower.Contains(fldNm.ToLower) Then
                    Return dCol
                End If
            Next
        End Function
        Public Shared Function GetColumnInfo(ByVal tbName As String, ByVal fldNm As String) As DataColumn
            ' Defaults to eConnString.BussinessOrData.
            Return GetColumnInfo(tbName, fldNm, eConnString.BussinessOrData)
        End Function


        ''' <summary>
        ''' Resolves the enum to a connection string and reads the field list through FieldListAll
        ''' for a MySQL table.
        ''' </summary>
        Public Shared Function ListOfFields(tblNm As String, ByVal eConString As eConnString) As String
            Return ListOfFields(tblNm, oLIB.GetConnString(eConString))
        End Function
        Public Shared Function ListOfFields(tblNm As String, conString As String) As String
            Return FieldListAll.ListOfFields(tblNm, conString, eDataBaseTyp.MySQL, True)
        End Function

        Public Shared Function ListOfFields(ByVal oBS As BindingSource, ByVal FldListInclude As String) As String
            Return FieldListAll.ListOfFields(oBS, FldListInclude, True)
        End Function

        ''' <summary>
        ''' UpdateCommand calls this first to turn the caller's field list into the ordered list it
        ''' builds SET values from.
        ''' </summary>
        Public Shared Function OrderingOfFields(ByVal oBS As BindingSource, ByVal FldListInclude As String) As String
            Return FieldListAll.OrderingOfFields(oBS, FldListInclude, eDataBaseTyp.MySQL, False, False)
        End Function
        Public Shared Function OrderingOfFields(ByVal oBS As BindingSource) As String
            Return OrderingOfFields(oBS, "")
        End Function

#Region "Values (From BS)"
        ''' <summary>
        ''' bExclude travels with the field list; the two shorter overloads below default the list
        ''' to empty and bExclude to False.
        ''' </summary>
        Public Shared Function ValesUsingBS(oBS As BindingSource, ByVal FldListInclude As String, bExclude As Boolean) As String
            Return FieldListAll.ValesUsingBS(oBS, FldListInclude, bExclude, eDataBaseTyp.MySQL)
        End Function
        Public Shared Function ValesUsingBS(oBS As BindingSource) As String
            Return ValesUsingBS(oBS, "")
        End Function
        Public Shared Function ValesUsingBS(ByVal oBS As BindingSource, ByVal FldListInclude As String) As String
            Return ValesUsingBS(oBS, FldListInclude, False)
        End Function


        ''' <summary>
        ''' Takes the same defaults as ValesUsingBS in its shorter overloads: an empty field list
        ''' and bExclude False.
        ''' </summary>
        Public Shared Function SetValesUsingBS(ByVal oBS As BindingSource, ByVal FldListInclude As String, ByVal bExclude As Boolean) As String
            Return FieldListAll.SetValesUsingBS(oBS, FldListInclude, bExclude, eDataBaseTyp.MySQL)

        End Function
        Public Shared Function SetValesUsingBS(oBS As BindingSource) As String
            Return SetValesUsingBS(oBS, "")
        End Function
        Public Shared Function SetValesUsingBS(ByVal oBS As BindingSource, ByVal FldListInclude As String) As String
            Return SetValesUsingBS(oBS, FldListInclude, False)
        End Function
#End Region

    End Class
End Class

End Namespace
