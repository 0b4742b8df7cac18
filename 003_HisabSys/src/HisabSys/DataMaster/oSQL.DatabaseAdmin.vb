' Administers SQL Server from the client. It checks for views, logins and databases, creates
' logins and maps them into databases, and attaches, creates, backs up, restores, drops and
' re-collates databases. It also creates and seeds the server-side user table. Server-level work
' mostly goes over MasterConnString, with SQL taken from Scripts or built inline and executed
' through DDL.Run, which turns oSQL.Run.NonQuery's return into success or failure by comparing it
' with NONQUERY_FAIL. Long operations go through Thermo.Show or Thermo.ShowFix with
' DatabaseSqlRun_trd as the worker, and creation flows follow one order: make sure the login
' exists, run the create or restore script, then map the login into the new database.
Imports HisabSys.SystemData
Imports HisabSys.Authentication
Imports HisabSys.BusinessData
Imports HisabSys.ZENVAREX

Imports System.Data
Imports System.Data.SqlClient
Imports System.IO

Namespace HisabSys.DataMaster
Partial Public NotInheritable Class oSQL
    ''' <summary>
    ''' Resolves the connection enum to its string through GetConnString and defers to the string
    ''' overload.
    ''' </summary>
    Shared Function IsViewExist(viewNm As String, eConString As eConnString) As Boolean
        Return IsViewExist(viewNm, GetConnString(eConString))
    End Function
    ''' <summary>
    ''' Counts rows in sys.views with the given name, quoting the name through oLIB.Strings.ToSave.
    ''' Any exception leaves the result False, so a failed query reads the same as a missing view.
    ''' </summary>
    Shared Function IsViewExist(viewNm As String, conString As String) As Boolean
        Dim bIsExist As Boolean = False
        Try
            Dim xExist As Boolean = False
            Dim sql As String = "SELECT COUNT([name]) FROM sys.views WHERE [name]=" & oLIB.Strings.ToSave(viewNm)
            xExist = Run.Scalar(sql, conString) > 0
            bIsExist = xExist
        Catch ex As Exception
            If SystemData.Master.z_user Then
            End If
        Finally

        End Try
        Return bIsExist
    End Function
    ''' <summary>
    ''' Builds a T-SQL binary literal. For example, bytes {&amp;H1A, &amp;H2B} give "1A-2B" from
    ''' BitConverter, and removing the dashes gives "0x1A2B". A Nothing array returns an empty
    ''' string instead of a bare "0x".
    ''' </summary>
    Friend Shared Function ByteArrayToString(byteArray As Byte()) As String
        If byteArray IsNot Nothing Then
            Return "0x" & BitConverter.ToString(byteArray).Replace("-", "")
        End If
        Return ""
    End Function
    Public Sub ImportDataFromExcel(ByVal excelFilePath As String)
    End Sub
    Public Shared Sub ImportFromExcel(ByVal excelFilePath As String)
        Dim TableName As String
        Dim cSql As String

        ' With no path given, the user picks one .xls or .xlsx file; if the dialog is cancelled
        ' the path stays empty.
        If IsEmpty(excelFilePath) Then
            Using openFileDialog As OpenFileDialog = New OpenFileDialog
                With openFileDialog
                    .DefaultExt = ".xls"
                    .Filter = "Excel Worksheets (*.xls;*.xlsx)|*.xls;*.xlsx"
                    .Multiselect = False
                    If (.ShowDialog = DialogResult.OK) Then
                        excelFilePath = .FileName
                    End If
                End With
            End Using
        End If

        TableName = "Table1"
        ' Reads three named columns from the worksheet Sheet1; the names resolve against the
        ' header row because the connection string sets HDR=YES.
        cSql = "SELECT student,rollno,course FROM [Sheet1$]"

        'This select string gets the data from excel workbook, like sheet name and cell range
        Try
            'Query for accessing data from excel sheet
            Dim excelConnectionString As String = Convert.ToString("Provider=Microsoft.ACE.OLEDB.12.0;data source=") + excelFilePath + ";extended properties=""Excel 12.0 Xml;HDR=YES;"""

            'Query string for sql server connections
            Dim sqlConnectionString As String = "Data Source=devbox.example;Initial Catalog=SyncDB;Integrated Security=True"

            'Creating object for connection and passing query and connection string created
            Dim excelConnection As New System.Data.OleDb.OleDbConnection(excelConnectionString)

            'command object
            Dim excelCommand As New System.Data.OleDb.OleDbCommand(cSql, excelConnection)

            'Opening connection
            excelConnection.Open()

            'getting excel data
            Dim dataReader As System.Data.OleDb.OleDbDataReader

            dataReader = excelCommand.ExecuteReader

            'Creating object for Sql Bulk Copy
            Dim sqlBulkCopy As New SqlBulkCopy(sqlConnectionString)

            'Specifying destination table name
            sqlBulkCopy.DestinationTableName = TableName

            While dataReader.Read()
                'Message box for checking excel data
                MessageBox.Show(CStr(dataReader.Item("student".ToString)))
            End While

            'closing  connections
            dataReader.Close()
            excelConnection.Close()

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Thin facade over ByDataView for a BindingSource's pending changes; UpdateChangedRows always
    ''' writes with the SQL Server database type.
    ''' </summary>
    Public NotInheritable Class DetectUpdate
        Public Shared Function Count(ByVal oBS As BindingSource) As Integer
            Return ByDataView.UpdateCount(oBS)
        End Function
        Public Shared Function IsUpdatable(ByVal oBS As BindingSource) As Boolean
            Return ByDataView.IsUpdatable(oBS)
        End Function
        Public Shared Function KeyList(ByVal oBS As BindingSource, Optional ByVal cKeyField As String = "") As List(Of Object)
            Return ByDataView.UpdatableKeyList(oBS, cKeyField)
        End Function
        Public Shared Function UpdateChangedRows(ByVal oBS As BindingSource, Optional ByVal cKeyField As String = "") As Integer
            Return ByDataView.UpdateAllByKeyChanged(oBS, cKeyField, eDataBaseTyp.SQLServer)
        End Function
    End Class

    Partial Public NotInheritable Class DDL
        ''' <summary>
        ''' Succeeds for any value from oSQL.Run.NonQuery other than the NONQUERY_FAIL sentinel, so
        ''' a statement that affects zero rows still counts as success.
        ''' </summary>
        Private Shared Function NonQuery(ByVal sql As String, connString As String, Optional ByVal timOut As Integer = -100) As Boolean

            Dim bResult As Boolean = False

            Dim nR As Int32 = oSQL.Run.NonQuery(sql, connString, timOut)
            bResult = (nR <> NONQUERY_FAIL)

            Return bResult
        End Function
        Private Shared Function NonQuery(sql As String) As Boolean
            ' The one-argument form targets the master connection and passes NONQUERY_FAIL in the
            ' timeout slot, as several callers below also do.
            Return NonQuery(sql, MasterConnString, NONQUERY_FAIL)
        End Function
        ''' <summary>
        ''' Public entry points; all three overloads end in the private NonQuery, which gives a
        ''' Boolean instead of a row count.
        ''' </summary>
        Public Shared Function Run(ByVal sql As String, eConString As eConnString, Optional ByVal timOut As Integer = -100) As Boolean
            Return Run(sql, GetConnString(eConString), timOut)
        End Function
        Public Shared Function Run(ByVal sql As String, connString As String, Optional ByVal timOut As Integer = -100) As Boolean
            Return NonQuery(sql, connString, timOut)
        End Function
        Public Shared Function Run(ByVal sql As String) As Boolean
            Return NonQuery(sql)
        End Function
        ''' <summary>
        ''' Looks in sys.server_principals, so this tests for a server-level login, not a user
        ''' inside a database. An empty connString falls back to the master connection; connString
        ''' must not be Nothing because .Length is read on it.
        ''' </summary>
        Public Shared Function IsExistUser(ByVal usrName As String, Optional connString As String = "") As Boolean
            Dim sql As String = ""
            sql = "SELECT COUNT(name) FROM sys.server_principals WHERE name = " & oLIB.Strings.ToSave(usrName)

            Dim ckString As String = connString
            If (Not ckString.Length > 0) Then ckString = MasterConnString

            ' Any nonzero count means the login exists; a duplicate name cannot inflate the result
            ' past True.
            Return (oSQL.Run.Scalar(sql, ckString) <> 0)
        End Function
        Public Shared Function IsExistUser() As Boolean
            Return IsExistUser(BusinessData.Master.UserId, "")
        End Function

        ''' <summary>
        ''' Looks for a login named by Permit.TableName. If it is absent, it creates the system
        ''' login LoginNm with the password from LoginPwd(z_code). The result is True if either the
        ''' check or the creation succeeds.
        ''' </summary>
        Friend Shared Function IsHasAdminUser() As Boolean
            Dim bResult As Boolean = False
            bResult = IsExistUser(Permit.TableName, MasterConnString)
            If (Not bResult) Then bResult = CreateUser(SystemData.Master.LoginNm, SystemData.Master.LoginPwd(SystemData.Master.z_code), MasterConnString)
            Return bResult
        End Function

        ''' <summary>
        ''' Needs both the server login and the database to exist before querying. The check runs
        ''' over the master connection, so it cannot read the target database's principals directly.
        ''' </summary>
        Public Shared Function IsThisUsrLoginToDb(ByVal usrName As String, ByVal dbName As String) As Boolean

            Dim bResult As Boolean = False
            Dim ckString As String = MasterConnString

            If (IsExistUser(usrName, "") AndAlso IsDatabaseExist(dbName, ckString)) Then
                ' The USE in the same batch switches context, so sys.database_principals is read
                ' from dbName rather than from master, which the connection opens on.
                Dim sql As String = "USE [" & dbName & "] " & vbCrLf
                sql &= "SELECT COUNT(name) FROM sys.database_principals WHERE name = " & oLIB.Strings.ToSave(usrName)

                bResult = (oSQL.Run.Scalar(sql, ckString) <> 0)
            End If

            Return bResult
        End Function
        ''' <summary>
        ''' Idempotent: if the login is already mapped into the database it returns True without
        ''' running anything. It returns False when either the login or the database is missing.
        ''' </summary>
        Public Shared Function SetUsrLoginToDb(ByVal usrName As String, ByVal dbName As String) As Boolean

            Dim bResult As Boolean = False
            Dim ckString As String = MasterConnString

            If (IsExistUser(usrName, "") AndAlso IsDatabaseExist(dbName, ckString)) Then
                bResult = IsThisUsrLoginToDb(usrName, dbName)
                If (Not bResult) Then
                    Dim sql As String = Scripts.SetUsrLoginToDb(usrName, dbName)
                    bResult = Run(sql, ckString, NONQUERY_FAIL)
                End If
            End If

            Return bResult
        End Function
        Public Shared Function SetUsrLoginToDb(dbName As String) As Boolean
            Return SetUsrLoginToDb(BusinessData.Master.UserId, dbName)
        End Function
        ''' <summary>
        ''' An existing login counts as success and is left as it is; its password is not changed to
        ''' usrPwd. Only a missing login causes Scripts.CreateUser to run.
        ''' </summary>
        Public Shared Function CreateUser(ByVal usrName As String, ByVal usrPwd As String, Optional connString As String = "") As Boolean

            Dim bResult As Boolean = False
            Dim ckString As String
            ' An empty connString means the master connection; Nothing would fail on .Length.
            If connString.Length > 0 Then ckString = connString Else ckString = MasterConnString

            If IsExistUser(usrName, ckString) Then
                bResult = True
            Else
                Dim sql As String = Scripts.CreateUser(usrName, usrPwd)
                bResult = Run(sql, ckString, NONQUERY_FAIL)
            End If

            If Not bResult Then
            End If

            Return bResult
        End Function
        ''' <summary>
        ''' Creates the business user's login with the data-file password, while CreateAdminUser
        ''' below creates the system login.
        ''' </summary>
        Public Shared Function CreateUser() As Boolean
            Return CreateUser(BusinessData.Master.UserId, BusinessData.Master.DataFilePwd, "")
        End Function
        Friend Shared Function CreateAdminUser() As Boolean
            Return CreateUser(SystemData.Master.LoginNm, SystemData.Master.LoginPwd, "")
        End Function
        ''' <summary>
        ''' An empty name, or an empty script from Scripts.AttachDatabase, returns False without
        ''' contacting the server. The timeout defaults to 900.
        ''' </summary>
        Public Shared Function AttachDatabase(dbName As String, Optional timOut As Integer = 900) As Boolean
            Dim bResult As Boolean = False
            If (dbName.Length > 0) Then

                Dim ckString As String = MasterConnString

                Dim sql As String = ""
                sql = Scripts.AttachDatabase(dbName, "")

                If (sql.Length > 0) Then

                    ' The wait window brackets the blocking call so the user sees activity during
                    ' a long attach.
                    WaitWind.Start()
                    bResult = Run(sql, ckString, timOut)
                    WaitWind.Stop(Nothing)

                    ' After a successful attach the current business user is mapped into the
                    ' database; a failed mapping is not reflected in the returned value.
                    If (bResult) Then
                        If (Not SetUsrLoginToDb(dbName)) Then
                        End If
                    End If
                End If
            End If
            Return bResult
        End Function
        ''' <summary>
        ''' The database name is derived from the company code by GetNewServerDatabaseNameForNewCo
        ''' and restored with a 900 timeout. If mapping the user fails, the user is warned, but True
        ''' is still returned because the database was created.
        ''' </summary>
        Public Shared Function CreateDatabaseFromBak(CoCode As String) As Boolean
            Dim bResult As Boolean = False

            Dim ckString As String = MasterConnString
            Dim dbName As String = ""

            dbName = Company.Server.GetNewServerDatabaseNameForNewCo(CoCode)

            Dim sql As String = ""
            sql = Scripts.CreateDatabaseFromBak(dbName)

            If (sql.Length > 0) Then
                bResult = Run(sql, ckString, 900)
                If (bResult) Then
                    If (Not SetUsrLoginToDb(dbName)) Then
                        Dim sMsg As String = ""
                        sMsg = "Only created:" & vbCrLf & "Server Database: " & dbName
                        sMsg &= vbCrLf & "But Fail to set: User Login to DataBase."
                        Msg.Show(sMsg, "SERVER CATALOG CREATION", Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)
                    End If
                End If
            End If

            Return bResult
        End Function



        ''' <summary>
        ''' Creates the catalog database from a backup in a fixed order: ensure the business login,
        ''' run the catalog script, then map the login. Unlike CreateDatabaseFromBak, the final
        ''' result also requires the mapping to succeed. With bChkExist False the existence check is
        ''' skipped and the script runs even over an existing catalog.
        ''' </summary>
        Public Shared Function CreateDataCatalogFromBak(Optional ByVal bChkExist As Boolean = True, Optional ByVal timOut As Integer = 900) As Boolean
            Dim bResult As Boolean = False

            Dim ckString As String = MasterConnString

            Dim bCatExist As Boolean = False
            Dim CatNm As String = ""
            CatNm = BusinessData.Master.DataCatalog
            If (bChkExist) Then bCatExist = IsDatabaseExist5(CatNm)

            Dim sMsg As String = ""
            ' When the catalog already exists and was checked, nothing runs, no message is set,
            ' and False is returned.
            If Not bCatExist Then

                Dim bIsExUserLogin As Boolean = False

                bIsExUserLogin = IsExistUser(BusinessData.Master.UserId, ckString)
                If (Not bIsExUserLogin) Then
                    bIsExUserLogin = CreateUser(BusinessData.Master.UserId, BusinessData.Master.DataFilePwd, ckString)
                End If

                If (bIsExUserLogin) Then

                    Dim sql As String = ""
                    sql = Scripts.CreateDataCatalogFromBak()

                    If (sql.Length > 0) Then
                        WaitWind.Start()
                        bResult = Run(sql, ckString, timOut)
                        WaitWind.Stop(Nothing)
                    Else
                        sMsg = "Unable to create sql script."
                        sMsg &= vbCrLf & "Fail to create Catalog Database: " & vbCrLf & CatNm
                    End If

                    If (bResult) Then
                        bResult = SetUsrLoginToDb(CatNm)
                        If (Not bResult) Then
                            sMsg = "Only created:" & vbCrLf & "1/3 Catalog Database: " & CatNm
                            sMsg &= vbCrLf & "But Fail to set: User Login to DataBase."
                        End If
                    Else
                        sMsg = "Fail to create Catalog Database: " & vbCrLf & CatNm
                    End If
                Else
                    sMsg = "Unable to create a valid login user."
                    sMsg &= vbCrLf & "Fail to create Catalog Database: " & vbCrLf & CatNm
                End If
            End If

            ' A message appears only on failure and only if a reason was recorded, so the case of
            ' an already existing catalog stays silent.
            If (Not bResult AndAlso sMsg.Length > 0) Then Msg.Show(sMsg, "SERVER CATALOG CREATION", Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)

            Return bResult
        End Function


        ''' <summary>
        ''' Has two paths. For an existing catalog it clears the backup history and forces
        ''' single-user mode, then re-runs the catalog restore script. For a missing catalog it
        ''' creates the login, restores, and maps the login, as CreateDataCatalogFromBak does.
        ''' </summary>
        Public Shared Function UpdateDataCatalogFromBak(Optional timOut As Integer = 900) As Boolean
            Dim bResult As Boolean = False

            Dim ckString As String = MasterConnString

            Dim bCatExist As Boolean = False
            Dim CatNm As String = ""
            CatNm = BusinessData.Master.DataCatalog
            bCatExist = IsDatabaseExist5(CatNm)

            If (bCatExist) Then

                Dim sql As String = ""
                sql = "EXEC msdb.dbo.sp_delete_database_backuphistory @database_name = " & oLIB.Strings.ToSave(CatNm) & vbCrLf
                sql &= "ALTER DATABASE [" & CatNm & "]" & vbCrLf
                ' SINGLE_USER WITH ROLLBACK IMMEDIATE rolls back other sessions' open transactions
                ' and disconnects them, so the restore that follows can get exclusive access.
                sql &= "SET SINGLE_USER WITH ROLLBACK IMMEDIATE" & vbCrLf & vbCrLf

                ' The single-user step's result is stored but then replaced by the restore step's
                ' result whenever the second Thermo call returns a value.
                Dim rslt As Object = Thermo.ShowFix(AddressOf DatabaseSqlRun_trd, "CATALOG DATABASE RESTORE", "Set SINGLE_USER to Databse", New Object() {sql, MasterConnString, timOut})
                If (Not rslt Is Nothing) Then
                    bResult = CBool(rslt)
                End If

                sql = Scripts.CreateDataCatalogFromBak()

                rslt = Thermo.Show(AddressOf DatabaseSqlRun_trd, "CATALOG DATABASE RESTORE", New Object() {sql, ckString, timOut})
                If (Not rslt Is Nothing) Then
                    bResult = CBool(rslt)
                End If

                ' Only the success message is shown in this path; a failed restore here returns
                ' False without a message.
                If bResult Then Msg.Show("Restoration completed successfully.", "SERVER CATALOG UPDATE/RESTORE", Msg.eMsgBtns.OK, Msg.eMsgIcon.Information)

            Else
                Dim sMsg As String = ""
                Dim bIsExUserLogin As Boolean = False


                ' CreateUser already treats an existing login as success, so no separate
                ' IsExistUser check is needed before it.
                bIsExUserLogin = CreateUser(BusinessData.Master.UserId, BusinessData.Master.DataFilePwd, ckString)
                If (bIsExUserLogin) Then

                    Dim sql As String = ""
                    sql = Scripts.CreateDataCatalogFromBak()

                    If (sql.Length > 0) Then
                        Dim rslt As Object = Thermo.Show(AddressOf DatabaseSqlRun_trd, "CATALOG DATABASE CREATE & RESTORE", New Object() {sql, ckString, timOut})
                        If (Not rslt Is Nothing) Then
                            bResult = CBool(rslt)
                        End If
                    Else
                        sMsg = "Unable to create sql script."
                        sMsg &= vbCrLf & "Fail to create Catalog Database: " & vbCrLf & CatNm
                    End If

                    If (bResult) Then
                        bResult = SetUsrLoginToDb(CatNm)
                        If (Not bResult) Then
                            sMsg = "Only created:" & vbCrLf & "1/3 Catalog Database: " & CatNm
                            sMsg &= vbCrLf & "But Fail to set: User Login to DataBase."
                        End If
                    Else
                        sMsg = "Fail to create Catalog Database: " & vbCrLf & CatNm
                    End If
                Else
                    sMsg = "Unable to create a valid login user."
                    sMsg &= vbCrLf & "Fail to create Catalog Database: " & vbCrLf & CatNm
                End If
                If (Not bResult AndAlso sMsg.Length > 0) Then Msg.Show(sMsg, "SERVER CATALOG CREATION", Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)

            End If

            Return bResult
        End Function

        ''' <summary>
        ''' Runs the creation script over the business connection, not the master one. It then
        ''' builds a connection string to the new database with mkConnString and runs the
        ''' table-structure script generated from the catalog connection. The structure step is
        ''' skipped if creation failed.
        ''' </summary>
        Public Shared Function CreateDatabase(CoCode As String) As Boolean
            Dim bResult As Boolean = False

            Dim ckString As String = BusinessData.Master.ConnString
            Dim dbName As String = ""

            dbName = Company.Server.GetNewServerDatabaseNameForNewCo(CoCode)

            Dim sql As String = ""
            sql = Scripts.DatabaseCreation(dbName)

            bResult = Run(sql, ckString, NONQUERY_FAIL)
            If (bResult) Then

                ckString = mkConnString(dbName, BusinessData.Master.DataPath, BusinessData.Master.DataFilePwd)

                Dim cSql As String = ""
                Dim XS As String = BusinessData.Master.ConnStringCatalog

                cSql = Scripts.AllTableStructures(XS)
                bResult = Run(cSql, ckString, NONQUERY_FAIL)
            End If

            Return bResult
        End Function


        ''' <summary>
        ''' Derives the name through the same GetNewServerDatabaseNameForNewCo mapping that
        ''' CreateDatabase uses, so it targets the database made for that company code. A database
        ''' that does not exist counts as already dropped.
        ''' </summary>
        Friend Shared Function DropDatabaseForCompany(ByVal CoCode As String) As Boolean

            Dim bResult As Boolean = False
            Dim dbName As String = ""
            dbName = Company.Server.GetNewServerDatabaseNameForNewCo(CoCode)
            Dim xS As String = MasterConnString

            Try
                If IsDatabaseExist5(dbName) Then

                    Dim xSQL As String = "EXEC msdb.dbo.sp_delete_database_backuphistory @database_name = " & oLIB.Strings.ToSave(dbName) & vbCrLf
                    ' The batch first moves to master so it is not running inside the database
                    ' being dropped. It then forces single-user mode to disconnect other sessions,
                    ' because DROP DATABASE fails while the database is in use.
                    xSQL &= "USE [master]" & vbCrLf
                    xSQL &= "ALTER DATABASE [" & dbName & "] SET SINGLE_USER WITH ROLLBACK IMMEDIATE" & vbCrLf
                    xSQL &= "DROP DATABASE [" & dbName & "] "

                    bResult = Run(xSQL, xS, NONQUERY_FAIL)

                Else
                    bResult = True 'Database does not exist, no need to drop that.
                End If

            Catch ex As Exception
                ' On an exception the error is shown and the result stays False.
                MessageBox.Show(ex.Message, "oSQL.DDL.DropDatabaseForCompany")
            End Try

            Return bResult
        End Function
        ''' <summary>
        ''' Drops without forcing single-user mode, so open connections to the database make the
        ''' drop fail and return False.
        ''' </summary>
        Friend Shared Function DropDatabase(ByVal DbName As String) As Boolean

            Dim bResult As Boolean = False

            Dim xS As String = MasterConnString
            Dim xSQL As String

            Try
                If IsDatabaseExist5(DbName) Then

                    xSQL = " DROP DATABASE [" & DbName & "] "

                    bResult = Run(xSQL, xS, NONQUERY_FAIL)

                Else
                    bResult = True 'Database does not exist, no need to drop that.
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message, "oSQL.DDL.DropDataBase")
            End Try

            Return bResult
        End Function
        ''' <summary>
        ''' Both the company code and the backup name are required; otherwise False is returned with
        ''' no server call. The database name comes from GetDatabaseNameByCode for an existing
        ''' company. Single-user mode is set first, then the restore script runs with bReplaced and
        ''' path passed to Scripts.DatabaseRestore.
        ''' </summary>
        Public Shared Function DatabaseRestore(co_code As String, bakNm As String, Optional timOut As Integer = -100, Optional bReplaced As Boolean = True, Optional path As String = "") As Boolean
            Dim bResult As Boolean = False

            If co_code.Length > 0 AndAlso bakNm.Length > 0 Then

                Dim dbNm As String = Company.Server.GetDatabaseNameByCode(co_code)

                Dim sql As String = ""
                sql = "EXEC msdb.dbo.sp_delete_database_backuphistory @database_name = " & oLIB.Strings.ToSave(dbNm) & vbCrLf
                sql &= "ALTER DATABASE [" & dbNm & "]" & vbCrLf
                sql &= "SET SINGLE_USER WITH ROLLBACK IMMEDIATE" & vbCrLf & vbCrLf

                Dim rslt As Object = Thermo.ShowFix(AddressOf DatabaseSqlRun_trd, "DATABASE RESTORE", "Set SINGLE_USER to Databse", New Object() {sql, MasterConnString, timOut})

                If (Not rslt Is Nothing) Then
                    bResult = CBool(rslt)
                End If

                sql = ""
                sql = Scripts.DatabaseRestore(co_code, bakNm, bReplaced, path)

                Dim xSQL As String = MasterConnString
                rslt = Thermo.Show(AddressOf DatabaseSqlRun_trd, "DATABASE RESTORE", New Object() {sql, xSQL, timOut})

                ' If the restore window returns Nothing, bResult keeps the single-user step's
                ' value. For example, single-user True followed by Nothing from the restore window
                ' gives True.
                If (Not rslt Is Nothing) Then
                    bResult = CBool(rslt)
                End If
            End If

            Return bResult
        End Function
        ''' <summary>
        ''' After a successful restore the business data is aligned to the target company. Every
        ''' company row in the restored database gets co_code set to the given code, and the company
        ''' details are copied into that code's row of master.dbo.company. The code then becomes
        ''' current and the status bar refreshes.
        ''' </summary>
        Public Shared Function RestoreDatabase(co_code As String, bakNm As String, Optional timOut As Integer = -100, Optional bReplaced As Boolean = True, Optional path As String = "") As Boolean

            Dim bResult As Boolean = False
            bResult = DatabaseRestore(co_code, bakNm, timOut, bReplaced, path)

            If (bResult) Then
                oSQL.Run.UpdateCommand("UPDATE company SET co_code=" & oLIB.Strings.ToSave(co_code), eConnString.Bussiness)

                Dim sqlBs As New BindingSource
                ' These columns are read from the restored business database to build the SET list
                ' for the master company row.
                sqlBs.DataSource = oSQL.openQuery("SELECT co_nm,add1,add2,add3,add4,dl_no,dl_dt,open_dt,close_dt,reg_no,reg_dt,tin,tin_dt,pwd FROM company", ConnStringOfAnyBusiness(BusinessData.Master.DataFile), Nothing, NONQUERY_FAIL)

                Dim sql As String

                sql = "UPDATE master.dbo.company" & vbCrLf

                ' SetValesUsingBS turns the BindingSource's columns and values into the assignment
                ' list of the UPDATE.
                sql &= "SET " & CommaSeparatedList.SetValesUsingBS(sqlBs).ToString & vbCrLf
                sql &= "WHERE master.dbo.company.co_code = " & oLIB.Strings.ToSave(co_code)

                oSQL.Run.UpdateCommand(sql, MasterConnString)

                Company.Master.SetCurCode(SystemData.Master.z_code, co_code)
                HisabStatusBar.AllREFRESH()
            End If

            Return bResult
        End Function
        ''' <summary>
        ''' An empty company code returns False. Otherwise the backup script from
        ''' Scripts.DatabaseBakup runs over the master connection inside a progress window.
        ''' </summary>
        Public Shared Function DatabaseBakup(co_code As String, Optional timOut As Integer = -100, Optional ByRef bakNm As String = "", Optional path As String = "") As Boolean

            Dim bResult As Boolean = False

            If co_code.Length > 0 Then
                Dim sql As String = ""
                sql = Scripts.DatabaseBakup(co_code, bakNm, path)

                Dim xSQL As String = MasterConnString
                Dim rslt As Object = Thermo.Show(AddressOf DatabaseSqlRun_trd, "DATABASE BACKUP", New Object() {sql, xSQL, timOut})

                If (Not rslt Is Nothing) Then
                    bResult = CBool(rslt)
                End If
            End If

            Return bResult
        End Function
        ''' <summary>
        ''' Thermo worker. Arguments arrive as {sql, connString, timeout}, and the timeout is
        ''' optional, defaulting to NONQUERY_FAIL. An empty sql or an empty connection string gives
        ''' False without running anything. e.Result carries the Boolean back to the caller, which
        ''' casts it with CBool.
        ''' </summary>
        Private Shared Sub DatabaseSqlRun_trd(sender As Object, e As ThermoEventArgs)


            e.Window.AutoCounterStart(eShowAutoCounter.Details)

            e.ThreadId()
            Dim bResult As Boolean = False
            Dim sql As String = ""
            Dim connString As String = ""
            Dim timOut As Integer = NONQUERY_FAIL

            If e.Arguments.Count > 0 Then
                sql = e.Arguments(0)
                connString = e.Arguments(1)
                If e.Arguments.Count >= 3 Then
                    timOut = e.Arguments(2)
                End If
            End If

            If ((sql.Length > 0) And (connString.Length > 0)) Then
                bResult = Run(sql, connString, timOut)
            End If


            e.Result = bResult
        End Sub

        ''' <summary>
        ''' The drop's result is ignored so that a missing database does not stop the restore; only
        ''' the result of creating from the backup is returned. The batch moves to master and forces
        ''' single-user mode before dropping, as DropDatabaseForCompany does.
        ''' </summary>
        Public Shared Function DropRestoreDatabaseFromAnyBak(co_code As String, bakNm As String, Optional timOut As Integer = -100) As Boolean
            Dim bResult As Boolean = False
            Dim sql As String = ""

            If co_code.Length > 0 AndAlso bakNm.Length > 0 Then

                Dim dbNm As String = Company.Server.GetDatabaseNameByCode(co_code)

                sql = "EXEC msdb.dbo.sp_delete_database_backuphistory @database_name = " & oLIB.Strings.ToSave(dbNm) & vbCrLf
                sql &= "USE [master]" & vbCrLf
                sql &= "ALTER DATABASE [" & dbNm & "] SET SINGLE_USER WITH ROLLBACK IMMEDIATE" & vbCrLf
                sql &= "DROP DATABASE [" & dbNm & "] "

                WaitWind.Start()

                Run(sql, MasterConnString, NONQUERY_FAIL)

                sql = Scripts.CreateDatabaseFromAnyBak(co_code, bakNm)

                bResult = Run(sql, MasterConnString, timOut)

                WaitWind.Stop(Nothing)

            End If

            Return bResult
        End Function
        ''' <summary>
        ''' Connects to the database itself through ConnStringOfAnyBusiness. A missing database
        ''' counts as success, and an exception is shown and returns False.
        ''' </summary>
        Friend Shared Function DatabaseCollateChange(ByVal DbName As String, ByVal collate As String) As Boolean

            Dim bResult As Boolean = False

            Dim xS As String = ConnStringOfAnyBusiness(DbName)
            Dim xSQL As String

            Try
                If IsDatabaseExist5(DbName) Then
                    xSQL = " ALTER DATABASE [" & DbName & "] COLLATE " & collate
                    bResult = Run(xSQL, xS, NONQUERY_FAIL)
                Else
                    bResult = True
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message, "oSQL.DDL.DatabaseCollateChange")
            End Try

            Return bResult
        End Function
        ''' <summary>
        ''' Same as the overload above, with the collation fixed to Latin1_General_CI_AS.
        ''' </summary>
        Public Shared Function DatabaseCollateChange(ByVal DbName As String) As Boolean
            Dim bResult As Boolean = False
            Dim xS As String = ConnStringOfAnyBusiness(DbName)
            Dim collate As String = "Latin1_General_CI_AS"
            Try
                If IsDatabaseExist5(DbName) Then
                    Dim xSQL As String = " ALTER DATABASE [" & DbName & "] COLLATE " & collate
                    bResult = Run(xSQL, xS, NONQUERY_FAIL)
                Else
                    bResult = True
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message, "oSQL.DDL.DatabaseCollateChange")
            End Try

            Return bResult
        End Function

        Public Shared Function IsMatchDbCollateWithMaster(DbName As String) As Boolean
            Return IsMatchDatabaseCollate("master", DbName)
        End Function
        ''' <summary>
        ''' Returns False at once if the catalog database is missing, before comparing.
        ''' </summary>
        Public Shared Function IsMatchDbCollateWithCatalog(DbName As String) As Boolean
            If Not IsDatabaseExist5(BusinessData.Master.DataCatalog) Then Return False
            Return IsMatchDatabaseCollate(BusinessData.Master.DataCatalog, DbName)
        End Function
        ''' <summary>
        ''' Returns True only when both databases exist and the target's row in sys.databases has
        ''' the same collation_name as the source. Otherwise the query yields no row and the
        ''' comparison with 1 fails. And, not AndAlso, evaluates both existence checks.
        ''' </summary>
        Public Shared Function IsMatchDatabaseCollate(sourceDb As String, tergetDb As String) As Boolean
            Dim bResult As Boolean = False
            Dim TergetCon As String = ConnStringOfAnyBusiness(tergetDb)
            Try
                If IsDatabaseExist5(sourceDb) And IsDatabaseExist5(tergetDb) Then
                    Dim sql As String = "SELECT 1 " & vbCrLf
                    sql &= "FROM sys.databases a " & vbCrLf
                    sql &= "WHERE EXISTS" & vbCrLf
                    sql &= "(" & vbCrLf
                    sql &= "SELECT 1 FROM sys.databases AS b " & vbCrLf
                    sql &= "WHERE b.name = " & ToSave(sourceDb) & " AND b.collation_name = a.collation_name " & vbCrLf
                    sql &= ") " & vbCrLf
                    sql &= "AND a.name = " & ToSave(tergetDb) & vbCrLf
                    bResult = (oSQL.Run.GetValue(sql, TergetCon) = 1)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "oSQL.DDL.IsMatchDatabaseCollate")
            End Try
            Return bResult
        End Function
        ''' <summary>
        ''' Does nothing if the collations already match. Otherwise it reads the source collation
        ''' and applies it to the target. An empty collation name, as when the source database is
        ''' missing, leaves the result False.
        ''' </summary>
        Public Shared Function MatchDbCollate(sourceDb As String, tergetDb As String) As Boolean
            Dim bResult As Boolean = IsMatchDatabaseCollate(sourceDb, tergetDb)
            If Not bResult Then
                Dim masterCollate As String = ""
                masterCollate = DatabaseCollateName(sourceDb)
                If Not IsEmpty(masterCollate) Then
                    bResult = DatabaseCollateChange(tergetDb, masterCollate)
                End If
            End If
            Return bResult
        End Function
        ''' <summary>
        ''' Returns an empty string when the database is missing or the query throws.
        ''' </summary>
        Public Shared Function DatabaseCollateName(DbName As String) As String
            Dim bResult As String = ""
            Dim strConn As String = ConnStringOfAnyBusiness(DbName)
            Try
                If IsDatabaseExist5(DbName) Then
                    Dim sql As String = " SELECT a.collation_name FROM sys.databases a WHERE a.name = " & ToSave(DbName)
                    bResult = CStr(oSQL.Run.GetValue(sql, strConn))
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "oSQL.DDL.DatabaseCollateName")
            End Try
            Return bResult
        End Function

        ''' <summary>
        ''' Ensures the system login first, then the user table in master. The table is created from
        ''' Scripts.CreateUsrTableInMasterDb only when it is absent. The failure message says
        ''' whether the login or the table was the step that failed.
        ''' </summary>
        Friend Shared Function IsExistUsrTableInMaster(Optional ByVal bChkExist As Boolean = True, Optional ByVal timOut As Integer = 900) As Boolean
            Dim bResult As Boolean = False
            Dim ckString As String = MasterConnString

            Dim bUsrExist As Boolean = IsExistUser(SystemData.Master.LoginNm, ckString)
            If (Not bUsrExist) Then bUsrExist = CreateUser(SystemData.Master.LoginNm, SystemData.Master.LoginPwd(SystemData.Master.z_code), ckString)
            If (bUsrExist) Then

                Dim tbNm As String = SystemData.Master.UserData.TableName
                bResult = oSQL.IsTableExist5(tbNm, ckString)

                If Not bResult Then
                    Dim sql As String = ""
                    sql = Scripts.CreateUsrTableInMasterDb()

                    If (sql.Length > 0) Then
                        WaitWind.Start()

                        bResult = Run(sql, ckString, timOut)
                        WaitWind.Stop(Nothing)

                        If (bResult) Then
                            ' The admin row is seeded only right after the table is created, not
                            ' when the table already existed.
                            InsertAdminUser55()
                        End If
                    End If
                End If
            End If

            If Not bResult Then
                If Not bUsrExist Then
                    Dim sMsg As String = "Unable to create Login user." & vbCrLf &
                        "Create it first, and next try" & vbCrLf &
                        "to create the user table in server."
                    Msg.Show(sMsg, "SERVER SIDE USER TABLE CREATION", Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)
                Else
                    Dim sMsg As String = "Unable to create user table in server."
                    Msg.Show(sMsg, "SERVER SIDE USER TABLE CREATION", Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)
                End If
            End If

            Return bResult

        End Function
        ''' <summary>
        ''' If rows with both char_id "001" and user_id 1 already exist, it shows a stop message and
        ''' changes nothing. Otherwise it empties the table, reseeds the identity to 0 so numbering
        ''' restarts, and inserts one admin row.
        ''' </summary>
        Friend Shared Sub InsertAdminUser55()
            Dim ckString As String = MasterConnString
            If DataManage.IsFieldValuePresent("001", "char_id", SystemData.Master.UserData.TableName, ckString, eDataBaseTyp.SQLServer) AndAlso
            DataManage.IsFieldValuePresent(1, "user_id", SystemData.Master.UserData.TableName, ckString, eDataBaseTyp.SQLServer) Then
                Msg.Show("The admin user is present" & vbCrLf &
                "with mismatched information." & vbCrLf & vbCrLf &
                "Rectify it manually first.",
                "ADMIN USER CREATION", Msg.eMsgBtns.OK, Msg.eMsgIcon.StopIcon)
            Else
                Dim tbNm As String = SystemData.Master.UserData.TableName
                Dim sqlF As String, sqlV As String
                Dim sqlDel As String = ""
                sqlDel = ScriptsAll.DeleteCommand(tbNm, "")
                Run(sqlDel, MasterConnString, NONQUERY_FAIL)
                sqlDel = "DBCC CHECKIDENT(" & "'" & tbNm & "'" & ",RESEED,0)"
                Run(sqlDel, MasterConnString, NONQUERY_FAIL)
                ' Pads 1 to three characters with "0", matching the "001" checked above.
                Dim rank As String = oLIB.Strings.ToPaddedID(1, 3, "", "0")
                sqlF = "char_id, " & "user_gr, user_name, pass, hGUID"
                sqlV = oLIB.Strings.ToSave(rank.ToString) & ","
                ' The admin row gets user_gr 2, the name "admin", the given password and a new
                ' GUID from Maintenance.genGUID.
                sqlV &= 2.ToString & "," & oLIB.Strings.ToSave("admin") & "," & oLIB.Strings.ToSave("<admin-password>") & "," & oLIB.Strings.ToSave(Maintenance.genGUID().ToString)
                oSQL.Run.InsertCommand(tbNm, sqlF, sqlV, ckString)

            End If

        End Sub
    End Class

End Class
End Namespace
