' Builds UPDATE statements and runs them through Run.NonQuery, from a table name with SET text and
' where clause, from complete SQL, or from the current row of a BindingSource. The BindingSource
' path first orders the field list with CommaSeparatedList.OrderingOfFields, then has
' SetValesUsingBS render the row's values as SET text, and keys the WHERE on the row's key field.
' Results are the affected row count, NONQUERY_FAIL from NonQuery on failure, or 0 when there is
' nothing to update.
Imports System.Data.Odbc

Namespace HisabSys.DataMaster

Partial Public Class oMySQL
    Partial Class Run
#Region "Update"
#Region "Update (strings)"
        Public Shared Function UpdateCommand(ByVal tblNm As String,
                    ByVal setSql As String, ByVal cWhere As String,
                    ByVal eConString As eConnString) As Integer
            Return UpdateCommand(tblNm, setSql, cWhere, oLIB.GetConnString(eConString))
        End Function
        Public Shared Function UpdateCommand(ByVal tblNm As String,
                    ByVal setSql As String, ByVal cWhere As String,
                    ByVal connString As String) As Integer
            ' Unlike DeleteCommand, WHERE is optional here: items, qty=3 and id=7 give UPDATE
            ' items SET qty=3 WHERE id=7, while an empty cWhere updates every row.
            Dim sql As String = "UPDATE " + tblNm + " SET " + setSql + IIf(cWhere.Length > 0, " WHERE ", "") + cWhere
            Return NonQuery(sql, connString, NONQUERY_FAIL)
        End Function
        Public Shared Function UpdateCommand(ByVal tblNm As String,
                    ByVal setSql As String, ByVal cWhere As String) As Integer
            Return UpdateCommand(tblNm, setSql, cWhere, oMySQL.DataConnectionString)
        End Function

        Public Shared Function UpdateCommand(ByVal sql As String, ByVal eConString As eConnString) As Integer
            Return UpdateCommand(sql, oLIB.GetConnString(eConString))
        End Function
        Public Shared Function UpdateCommand(ByVal sql As String, ByVal connString As String) As Integer
            Return NonQuery(sql, connString, NONQUERY_FAIL)
        End Function
        Public Shared Function UpdateCommand(ByVal sql As String) As Integer
            Return UpdateCommand(sql, oMySQL.DataConnectionString)
        End Function
#End Region

#Region "UPDATE USING BINDING SOURCE"
        Public Shared Function UpdateCommand(ByVal oBS As BindingSource, ByVal cKeyFld As String,
                            ByVal FldListInclude As String, ByVal bExclude As Boolean,
                            ByVal eConString As eConnString) As Integer
            Return UpdateCommand(oBS, cKeyFld, FldListInclude, bExclude, oLIB.GetConnString(eConString))
        End Function
        Public Shared Function UpdateCommand(ByVal oBS As BindingSource, ByVal cKeyFld As String,
                            ByVal FldListInclude As String, ByVal bExclude As Boolean,
                            ByVal connString As String) As Integer
            UpdateCommand = 0
            If oBS.Count > 0 Then
                ' bHasList records whether the caller named fields before FldListInclude is
                ' overwritten by the ordered list below, because the exclude choice depends on the
                ' caller's original input.
                Dim bHasList As Boolean = FldListInclude <> ""
                If FldListInclude <> "" Then _
                   FldListInclude = oMySQL.CommaSeparatedList.OrderingOfFields(oBS, FldListInclude) _
                Else FldListInclude = oMySQL.CommaSeparatedList.OrderingOfFields(oBS)

                ' An empty ordered list means there are no columns to set, and the method returns
                ' 0 without a database call.
                If FldListInclude <> "" Then
                    Dim setVals As String
                    ' bExclude takes effect only when the caller gave a list; with no list the
                    ' values are built with bExclude False.
                    If bHasList And bExclude Then _
                       setVals = oMySQL.CommaSeparatedList.SetValesUsingBS(oBS, FldListInclude, bExclude) _
                    Else setVals = oMySQL.CommaSeparatedList.SetValesUsingBS(oBS, FldListInclude)

                    Dim cWhere As String
                    ' Uses the same key clause as DeleteCommand, so key id with value 42 gives id
                    ' =42 and only the current row is updated.
                    cWhere = cKeyFld + " =" + oBS.Current.Item(cKeyFld).ToString()
                    UpdateCommand = UpdateCommand(oBS.DataSource.ToString, setVals, cWhere, connString)
                End If
            End If
        End Function
        Public Shared Function UpdateCommand(ByVal oBS As BindingSource, ByVal cKeyFld As String,
                            ByVal FldListInclude As String, ByVal bExclude As Boolean) As Integer
            ' BindingSource overloads without a connection default to
            ' BusinessData.Master.Data.ConnString, not the oMySQL.DataConnectionString used by the
            ' string overloads.
            Return UpdateCommand(oBS, cKeyFld, FldListInclude, bExclude, BusinessData.Master.Data.ConnString)
        End Function

        Public Shared Function UpdateCommand(ByVal oBS As BindingSource, ByVal cKeyFld As String,
                            ByVal FldListInclude As String, ByVal eConString As eConnString) As Integer
            Return UpdateCommand(oBS, cKeyFld, FldListInclude, oLIB.GetConnString(eConString))
        End Function
        Public Shared Function UpdateCommand(ByVal oBS As BindingSource, ByVal cKeyFld As String,
                            ByVal FldListInclude As String, ByVal connString As String) As Integer
            Return UpdateCommand(oBS, cKeyFld, FldListInclude, False, connString)
        End Function
        Public Shared Function UpdateCommand(ByVal oBS As BindingSource, ByVal cKeyFld As String,
                            ByVal FldListInclude As String) As Integer
            Return UpdateCommand(oBS, cKeyFld, FldListInclude, False, BusinessData.Master.Data.ConnString)
        End Function
        Public Shared Function UpdateCommand(ByVal oBS As BindingSource, ByVal cKeyFld As String) As Integer
            Return UpdateCommand(oBS, cKeyFld, "", False, BusinessData.Master.Data.ConnString)
        End Function
        ''' <summary>
        ''' Uses the key field that openQuery stored in the table's extended properties; without one
        ''' it returns 0.
        ''' </summary>
        Public Shared Function UpdateCommand(ByVal oBS As BindingSource) As Integer
            Dim dtBl As DataTable = CommonAll.GetDataTableFromBs(oBS)
            Dim keyFld As String = ""
            keyFld = DExtendedProps.GetProperties(dtBl, eDataTableExtendedProperties.KeyField)
            If keyFld <> "" Then
                Return UpdateCommand(oBS, keyFld, "", False, BusinessData.Master.Data.ConnString)
            Else
                Return 0
            End If
        End Function
#End Region
#End Region
    End Class
End Class
End Namespace
