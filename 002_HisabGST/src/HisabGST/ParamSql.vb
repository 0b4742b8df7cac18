' Runs SQL text with the given parameters on a new connection to the business catalog, opened and
' disposed within each call. OpenTable fills and returns a DataTable, and Execute returns the
' count of affected rows.
Imports System.Data.SqlClient
Imports HisabSys
Imports HisabSys.DataMaster

Namespace HisabGST
''' <summary>
''' SQL whose values go in as parameters, run on the open company's catalog.
''' </summary>
Friend Module ParamSql

    Friend Function OpenTable(ByVal sql As String, ByVal ParamArray pars() As SqlParameter) As DataTable
        Dim dt As New DataTable
        Using cn As SqlConnection = oSQL.getNewConnection(eConnString.BussinessOrData)
            Using cmd As New SqlCommand(sql, cn)
                cmd.Parameters.AddRange(pars)
                Using da As New SqlDataAdapter(cmd)
                    ' Fill opens the connection itself when it is closed and returns it to that
                    ' state, so OpenTable needs no explicit Open.
                    da.Fill(dt)
                End Using
            End Using
        End Using
        Return dt
    End Function

    Friend Function Execute(ByVal sql As String, ByVal ParamArray pars() As SqlParameter) As Integer
        Using cn As SqlConnection = oSQL.getNewConnection(eConnString.BussinessOrData)
            Using cmd As New SqlCommand(sql, cn)
                cmd.Parameters.AddRange(pars)
                Return cmd.ExecuteNonQuery()
            End Using
        End Using
    End Function
End Module
End Namespace
