' Runs read queries over ODBC: single values, counts, existence checks and forward-only readers.
' Scalar opens its own connection for each call and returns Nothing when anything throws. GetValue
' is an alias for Scalar, and GetCount, IsValueExist, GetValueCount and IsValuePresent build COUNT
' queries on top of GetValue. Reader is the only method whose connection outlives the call,
' because the returned reader owns it.
Imports System.Data.Odbc


Namespace HisabSys.DataMaster

Partial Public Class oMySQL
    Partial Class Run
#Region "Query --SCALAR"
        Public Shared Function Scalar(ByVal sql As String, ByVal eConString As eConnString) As Object
            Return Scalar(sql, oLIB.GetConnString(eConString))
        End Function
        Public Shared Function Scalar(ByVal sql As String, ByVal connString As String) As Object
            Dim retObj As Object = Nothing
            'INITIALIZE CONNECTION, COMMAND, READER        
            Using sqlConnection As New OdbcConnection(connString) 'INITIALIZE CONNECTION
                Dim sqlCommand As New OdbcCommand(sql, sqlConnection) 'INITIALIZE COMMAND

                Try
                    OpenThisConnection(sqlConnection)
                    ' The result is passed back as is, so a NULL result arrives as DBNull and
                    ' callers must handle it.
                    retObj = sqlCommand.ExecuteScalar()
                    sqlConnection.Close()
                Catch ex As Exception
                    ' Errors are swallowed and retObj stays Nothing; the message is shown only for
                    ' a z_user session.
                    If SystemData.Master.z_user Then MessageBox.Show(ex.Message, "oMDB.ExecuteScalar()")
                Finally
                End Try
            End Using

            Return retObj
        End Function

        Public Shared Function GetValue(ByVal sql As String, ByVal eConString As eConnString) As Object
            Return GetValue(sql, oLIB.GetConnString(eConString))
        End Function
        Public Shared Function GetValue(ByVal sql As String, ByVal connString As String) As Object
            Return Scalar(sql, connString)
        End Function
        Public Shared Function GetValue(ByVal sql As String) As Object
            Return GetValue(sql, oMySQL.DataConnectionString)
        End Function

        Public Shared Function GetCount(tblNm As String, fldNm As String, connString As String, Optional cWhere As String = "") As Integer
            ' -1 means an empty table or field name; otherwise the COUNT result is converted to
            ' Integer on assignment.
            GetCount = -1
            If tblNm.Length > 0 _
            AndAlso fldNm.Length > 0 Then
                ' COUNT(field) counts only non-null values of that field; for example
                ' GetCount("Items","Code","","Qty>0") gives SELECT COUNT(Code) FROM Items WHERE
                ' Qty>0.
                Dim SelSql As String = "SELECT COUNT(" + fldNm + ") FROM " + tblNm
                If cWhere.Length > 0 Then SelSql += " WHERE " + cWhere
                Dim cConn As String = connString
                ' An empty connection string falls back to the business-data MySQL connection, and
                ' if that is empty too, the result stays -1.
                If cConn.Length = 0 Then cConn = oLIB.GetConnString(eConnString.BussinessOrData, eDataBaseTyp.MySQL)
                If cConn.Length > 0 Then GetCount = GetValue(SelSql, cConn)
            End If
        End Function
        Public Shared Function GetCount(tblNm As String, fldNm As String, eConString As eConnString, Optional cWhere As String = "") As Integer
            Return GetCount(tblNm, fldNm, oLIB.GetConnString(eConString), cWhere)
        End Function
        Public Shared Function GetCount(tblNm As String, fldNm As String) As Integer
            ' This overload passes no database type, unlike the fallback above, which asks for
            ' MySQL.
            Return GetCount(tblNm, fldNm, oLIB.GetConnString(eConnString.BussinessOrData))
        End Function

        Public Shared Function IsValueExist(ByVal tblNm As String, ByVal cWhere As String, connString As String) As Boolean
            ' Passing "1" as the field turns the query into COUNT(1), which counts every row that
            ' matches cWhere.
            Return GetCount(tblNm, fldNm:="1", connString:=connString, cWhere:=cWhere) > 0
        End Function
        Public Shared Function IsValueExist(ByVal tblNm As String, ByVal cWhere As String, eConString As eConnString) As Boolean
            Return IsValueExist(tblNm, cWhere, oLIB.GetConnString(eConString))
        End Function
        Public Shared Function IsValueExist(ByVal tblNm As String, ByVal cWhere As String) As Boolean
            Return IsValueExist(tblNm, cWhere, oLIB.GetConnString(eConnString.BussinessOrData))
        End Function

#Region "value check"
        Public Shared Function GetValueCount(ByVal tblNm As String, ByVal fldNm As String, ByVal fldVal As Object, connString As String) As Integer
            Dim cSql As String = ""
            Dim cVal As String = ""
            ' The value is turned into SQL literal text: strings and dates go through ToSave,
            ' numbers are written in the invariant culture, and any other value leaves cVal empty.
            If TypeOf fldVal Is String Then
                cVal = oLIB.Strings.ToSave(CType(fldVal, String))
            ElseIf TypeOf fldVal Is Date Then
                cVal = oLIB.Strings.ToSave(CDate(fldVal).ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture))
            ElseIf fldVal IsNot Nothing AndAlso IsNumeric(fldVal) Then
                ' For example 1234.5 is written as 1234.5 even where the current culture uses a
                ' decimal comma.
                cVal = Convert.ToString(fldVal, System.Globalization.CultureInfo.InvariantCulture)
            End If

            'GET COUNT
            cSql = "SELECT COUNT(" + fldNm + ") FROM " + tblNm + " WHERE " + fldNm + " = " + cVal

            Dim oValue As Object = GetValue(cSql, connString)
            ' DBNull becomes 0, and a Nothing from a failed Scalar also converts to 0 below, so a
            ' failed query reads the same as no matches.
            If IsDBNull(oValue) Then oValue = 0

            Return CType(oValue, Integer)
        End Function
        Public Shared Function GetValueCount(ByVal tblNm As String, ByVal fldNm As String, ByVal fldVal As Object, ByVal eConString As eConnString) As Integer
            Return GetValueCount(tblNm, fldNm, fldVal, oLIB.GetConnString(eConString))
        End Function
        Public Shared Function GetValueCount(ByVal tblNm As String, ByVal fldNm As String, ByVal fldVal As Object) As Integer
            Return GetValueCount(tblNm, fldNm, fldVal, oLIB.GetConnString(eConnString.BussinessOrData))
        End Function

        Public Shared Function IsValuePresent(ByVal tblNm As String, ByVal fldNm As String, ByVal fldVal As Object, connString As String) As Boolean
            Return GetValueCount(tblNm, fldNm, fldVal, connString) > 0
        End Function
        Public Shared Function IsValuePresent(ByVal tblNm As String, ByVal fldNm As String, ByVal fldVal As Object, eConString As eConnString) As Boolean
            Return IsValuePresent(tblNm, fldNm, fldVal, oLIB.GetConnString(eConString))
        End Function
        Public Shared Function IsValuePresent(ByVal tblNm As String, ByVal fldNm As String, ByVal fldVal As Object) As Boolean
            Return IsValuePresent(tblNm, fldNm, fldVal, oLIB.GetConnString(eConnString.BussinessOrData))
        End Function
#End Region

#End Region

#Region "Query -- READER"
        Public Shared Function Reader(ByVal sql As String, ByVal eConString As eConnString) As OdbcDataReader
            Return Reader(sql, oLIB.GetConnString(eConString))
        End Function
        Public Shared Function Reader(ByVal sql As String, ByVal connString As String) As OdbcDataReader
            'QUERY data returns
            Dim rData As OdbcDataReader = Nothing

            Dim oReadConn As New OdbcConnection(connString)
            Dim oReadCmd As New OdbcCommand(sql, oReadConn)

            Try
                oReadConn.Open()
                ' CloseConnection ties the connection to the reader, so the caller must close or
                ' dispose the reader, which then closes the connection.
                rData = oReadCmd.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
            Catch ex As Exception
                ' On failure the connection is closed here and Nothing is returned, so callers
                ' must check for Nothing before reading.
                oReadConn.Close()
                If SystemData.Master.z_user Then MessageBox.Show(ex.Message, "oMDB.Run.ExecuteReader()")
            End Try

            Return rData
        End Function
#End Region

    End Class
End Class
End Namespace
