' Runs one statement that returns no rows on its own connection and reports the affected row
' count, or NONQUERY_FAIL (-100) when anything throws, so a failure can be told apart from zero
' rows.
Imports System.Data.Odbc

Namespace HisabSys.DataMaster

Partial Public Class oMySQL
    Partial Public NotInheritable Class Run
#Region "NonQuery"
        Public Shared Function NonQuery(ByVal sql As String,
                                        ByVal eConString As eConnString,
                                        Optional ByVal timOut As Integer = NONQUERY_FAIL) As Integer
            Return NonQuery(sql, oLIB.GetConnString(eConString), timOut)
        End Function
        Public Shared Function NonQuery(ByVal sql As String,
                                        ByVal connString As String,
                                        Optional ByVal timOut As Integer = NONQUERY_FAIL) As Integer
            NonQuery = NONQUERY_FAIL
            Using oConn As New OdbcConnection(connString)
                Dim ocmd As New OdbcCommand(sql, oConn)

                Try
                    With oConn
                        .Open()
                        ' NONQUERY_FAIL doubles as the no-timeout-given marker: the default leaves
                        ' the driver's timeout, while 300 sets a 300-second limit.
                        If timOut <> NONQUERY_FAIL Then ocmd.CommandTimeout = timOut
                        NonQuery = ocmd.ExecuteNonQuery()
                        .Close()
                    End With
                Catch ex As Exception
                    ' Only flagged users see the error and get the SQL on the clipboard.
                    If SystemData.Master.z_user Then
                        MessageBox.Show(ex.Message + vbCr + "SQL clip avaialable.", "oSQL.runNonQueryCommand()")
                        oLIB.copyToClip(sql)
                    End If
                End Try
            End Using
        End Function
#End Region
    End Class
End Class
End Namespace
