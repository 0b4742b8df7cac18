' Shows on Label1 how many SQL Server sessions are open against the business data file's database
' under the login admin. Loading the form counts them once. Button1 first runs the stored
' procedure usp_CloseConnection for that database name, then repeats the same count. Both handlers
' send any exception to HisabError.clsCommon.ShowError, so on failure the label keeps its previous
' text.
Imports HisabSys

Namespace HisabGST
Public Class frmStatistics
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Dim aParam = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            ' The database name comes from BusinessData.Master.DataFile, the same value the count
            ' query filters on, so the procedure and the count target one database.
            Dim oParam = DataMaster.oSQL.Paramertic.MkParam("@databasename", SqlDbType.Char, BusinessData.Master.DataFile.ToString, ParameterDirection.Input)
            aParam.Add(oParam)
            DataMaster.oSQL.Paramertic.RunStored("usp_CloseConnection", eConnString.BussinessOrData,
                                                    aParam, -100)
            ' The outcome is read from the first entry of the parameter collection and cast to
            ' SqlBoolean. A value of another type makes CType throw, and the Catch reports it.
            Dim retVal = CType(aParam(0).SqlValue, SqlTypes.SqlBoolean)
            If retVal = SqlTypes.SqlBoolean.False Then
                'SQL OP fail
            Else
                'SQL OP success
            End If
            ' sys.sysprocesses has one row per session, so counting its rows for this database and
            ' login gives the number of open sessions.
            Dim oSQLString As String = "SELECT COUNT(dbid) as NumberOfConnections " & "FROM sys.sysprocesses WHERE dbid > 0 AND DB_NAME(dbid) = " & oLIB.Strings.ToSave(BusinessData.Master.DataFile.ToString()) & " AND loginame = " & oLIB.Strings.ToSave("admin") & "GROUP BY dbid, loginame"
            Dim GetNumberOfOpenSQLConnections As Object = DataMaster.oSQL.Run.GetValue(oSQLString)
            ' With GROUP BY, no matching session gives no row rather than a count of 0, so an
            ' empty result is shown as 0.
            If GetNumberOfOpenSQLConnections Is Nothing OrElse IsDBNull(GetNumberOfOpenSQLConnections) Then
                Label1.Text = "Number of Open Sql Connection : 0"
            ElseIf GetNumberOfOpenSQLConnections.ToString.Length > 0 Then
                ' A value such as 3 is shown as "Number of Open Sql Connection : 3". An empty
                ' string leaves Label1 unchanged.
                Label1.Text = "Number of Open Sql Connection : " & GetNumberOfOpenSQLConnections.ToString
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


    Private Sub frmStatistics_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' This is the same query as in Button1_Click, run when the form opens so the label is
            ' filled before any click.
            Dim oSQLString As String = "SELECT COUNT(dbid) as NumberOfConnections " & "FROM sys.sysprocesses WHERE dbid > 0 AND DB_NAME(dbid) = " & oLIB.Strings.ToSave(BusinessData.Master.DataFile.ToString()) & " AND loginame = " & oLIB.Strings.ToSave("admin") & "GROUP BY dbid, loginame"
            Dim GetNumberOfOpenSQLConnections As Object = DataMaster.oSQL.Run.GetValue(oSQLString)
            If GetNumberOfOpenSQLConnections Is Nothing OrElse IsDBNull(GetNumberOfOpenSQLConnections) Then
                Label1.Text = "Number of Open Sql Connection : 0"
            ElseIf GetNumberOfOpenSQLConnections.ToString.Length > 0 Then
                Label1.Text = "Number of Open Sql Connection : " & GetNumberOfOpenSQLConnections.ToString
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
