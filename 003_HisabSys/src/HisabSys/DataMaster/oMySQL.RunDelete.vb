' Builds and runs DELETE statements through Run.NonQuery, from a table name plus where clause,
' from complete SQL text, or from the current row of a BindingSource. The BindingSource forms turn
' the row's key value into the where clause. The one-argument form reads the key field name from
' the DataTable extended properties that openQuery stores.
Imports System.Data.Odbc

Namespace HisabSys.DataMaster

Partial Public Class oMySQL
    Partial Class Run
#Region "Delete"
        Public Shared Function DeleteCommand(ByVal tblNm As String, ByVal cWhere As String,
                                             ByVal eConString As eConnString) As Integer
            Return DeleteCommand(tblNm, cWhere, oLIB.GetConnString(eConString))
        End Function
        Public Shared Function DeleteCommand(ByVal tblNm As String, ByVal cWhere As String,
                                             ByVal connString As String) As Integer
            ' WHERE is always appended, so an empty cWhere leaves a dangling keyword that the
            ' statement fails on, giving NONQUERY_FAIL rather than deleting every row.
            Dim sql As String = "DELETE FROM " + tblNm + " WHERE " + cWhere
            ' Passing NONQUERY_FAIL as the timeout keeps the command's default timeout.
            Return NonQuery(sql, connString, NONQUERY_FAIL)
        End Function

        Public Shared Function DeleteCommand(ByVal sql As String, ByVal eConString As eConnString) As Integer
            Return DeleteCommand(sql, oLIB.GetConnString(eConString))
        End Function
        Public Shared Function DeleteCommand(ByVal sql As String, ByVal connString As String) As Integer
            Return NonQuery(sql, connString, NONQUERY_FAIL)
        End Function
        Public Shared Function DeleteCommand(ByVal sql As String) As Integer
            Return DeleteCommand(sql, oMySQL.DataConnectionString)
        End Function

#Region "DELETE USING BINDING SOURCE"
        Public Shared Function DeleteCommand(ByVal oBS As BindingSource, ByVal cKeyFld As String,
                                             ByVal eConString As eConnString) As Integer
            Return DeleteCommand(oBS, cKeyFld, oLIB.GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Deletes only the current row. Key id with current value 42 gives the clause id =42
        ''' against the table named by the text of DataSource. An empty BindingSource returns 0
        ''' without a database call.
        ''' </summary>
        Public Shared Function DeleteCommand(ByVal oBS As BindingSource, ByVal cKeyFld As String,
                                             ByVal connString As String) As Integer
            DeleteCommand = 0
            If oBS.Count > 0 Then
                Dim cWhere As String
                cWhere = cKeyFld + " =" + oBS.Current.Item(cKeyFld).ToString()
                DeleteCommand = DeleteCommand(oBS.DataSource.ToString, cWhere, connString)
            End If
        End Function
        Public Shared Function DeleteCommand(ByVal oBS As BindingSource, ByVal cKeyFld As String) As Integer
            Return DeleteCommand(oBS, cKeyFld, oMySQL.DataConnectionString)
        End Function
        Public Shared Function DeleteCommand(ByVal oBS As BindingSource) As Integer
            Dim dtBl As DataTable = CommonAll.GetDataTableFromBs(oBS)
            Dim keyFld As String = ""
            ' The key field is the one openQuery recorded from the adapter when the table was
            ' loaded.
            keyFld = DExtendedProps.GetProperties(dtBl, eDataTableExtendedProperties.KeyField)
            If keyFld <> "" Then
                Return DeleteCommand(oBS, keyFld, oMySQL.DataConnectionString)
            Else
                Return 0
            End If
        End Function
#End Region
#End Region
    End Class
End Class
End Namespace
