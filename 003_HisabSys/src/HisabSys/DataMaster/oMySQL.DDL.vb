' Wraps non-query execution and a few server-level setup steps for the database layer. Every Run
' overload ends in the private NonQuery, which forwards to oMySQL.Run.NonQuery and returns True
' unless the result equals NONQUERY_FAIL. IsExistUser counts matching logins in
' sys.server_principals. IsExistUsrTableInMaster calls it before running the user-table script
' over the master connection, and CreateDatabase runs a new company database script over that same
' connection.
Imports System.Data.Odbc

Namespace HisabSys.DataMaster

Partial Public Class oMySQL
    Public NotInheritable Class DDL

        Private Shared Function NonQuery(ByVal sql As String,
                                         ByVal connString As String, Optional ByVal timOut As Integer = NONQUERY_FAIL) As Boolean
            ' The same NONQUERY_FAIL constant serves both as the default timeout argument and as
            ' the failure marker compared against here.
            Return oMySQL.Run.NonQuery(sql, connString, timOut) <> NONQUERY_FAIL
        End Function
        Private Shared Function NonQuery(ByVal sql As String) As Boolean
            ' With no connection given, the catalog connection string is used.
            Return NonQuery(sql, BusinessData.Master.ConnStringCatalog, NONQUERY_FAIL)
        End Function

        Public Shared Function Run(ByVal sql As String,
                                   ByVal eConString As eConnString,
                                   Optional ByVal timOut As Integer = NONQUERY_FAIL) As Boolean
            Return Run(sql, oLIB.GetConnString(eConString), timOut)
        End Function
        Public Shared Function Run(ByVal sql As String,
                                   ByVal connString As String,
                                   Optional ByVal timOut As Integer = NONQUERY_FAIL) As Boolean
            Return NonQuery(sql, connString, timOut)
        End Function
        Public Shared Function Run(ByVal sql As String) As Boolean
            Return NonQuery(sql)
        End Function

#Region "		CREATING USER"

        Public Shared Function IsExistUser(ByVal usrName As String, eConString As eConnString) As Boolean
            Return IsExistUser(usrName, oLIB.GetConnString(eConString))
        End Function
        Public Shared Function IsExistUser(ByVal usrName As String, Optional ByVal connString As String = "") As Boolean
            Dim sql As String = "SELECT COUNT(name) FROM sys.server_principals WHERE " + _
                                 "name = " + oLIB.Strings.ToSave(usrName)

            Dim cConn As String = connString
            ' An empty connection string, including the default, falls back to the catalog
            ' connection; for example IsExistUser() checks BusinessData.Master.UserId there.
            If cConn.Length <= 0 Then _
               cConn = BusinessData.Master.ConnStringCatalog
            Return oMySQL.Run.Scalar(sql, cConn) <> 0
        End Function
        Public Shared Function IsExistUser() As Boolean
            Return IsExistUser(BusinessData.Master.UserId)
        End Function

        Public Shared Function CreateDatabase(ByVal CoCode As String) As Boolean
            CreateDatabase = False
            'conn to master...coz creating a database
            Dim cConn As String = BusinessData.Master.ConnString
            ' Only this master connection reaches Run; the value first read from
            ' BusinessData.Master.ConnString is replaced.
            cConn = oMySQL.MasterConnString

            Dim dbNm As String = ""

            'WRITE SQL
            Dim cSql As String = ""
            ' The new database name is derived from the company code, and the script is then built
            ' for that name.
            dbNm = SystemData.Company.Server.GetNewServerDatabaseNameForNewCo(CoCode)
            cSql = Scripts.CreateDatabase(dbNm)

            Return Run(cSql, cConn, NONQUERY_FAIL)

        End Function

        Friend Shared Function IsExistUsrTableInMaster(Optional ByVal bChkExist As Boolean = True) As Boolean
            IsExistUsrTableInMaster = False
            'conn to master...coz creating a database
            Dim cConn As String = oMySQL.MasterConnString
            Dim bUsrAccntExist As Boolean = False

            bUsrAccntExist = DDL.IsExistUser(SystemData.Master.LoginNm, cConn)
            If Not bUsrAccntExist Then
            End If

            'CREATE USR TABLE IN "MASTER" 
            If bUsrAccntExist Then

                Dim tblNm As String = SystemData.Master.UserData.TableName
                ' IsExistUsrTableInMaster here reads the function's own return value, which is
                ' still False at this point, so the script runs whenever the login exists.
                If Not IsExistUsrTableInMaster Then
                    Dim cSql As String = ""
                    cSql = Scripts.CreateUsrTableInMasterDb()
                    If cSql.Length > 0 Then
                        ZENVAREX.WaitWind.Start()
                        ' The timeout of 900 is passed through to oMySQL.Run.NonQuery, and the
                        ' wait window is stopped once Run returns.
                        IsExistUsrTableInMaster = DDL.Run(cSql, cConn, 900)

                        ZENVAREX.WaitWind.Stop(Nothing)
                    End If
                End If

            End If

            ' The message appears when the login is missing, the script is empty or the run fails,
            ' and in each of those cases the function returns False.
            If Not IsExistUsrTableInMaster Then
                oLIB.Msg.Show("Unable to create user table in server.", "SERVER SIDE USER TABLE CREATION", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
            End If


        End Function
#End Region

    End Class
End Class
End Namespace
