' Static helpers for working with SQL Server from this program. They find the local instance and
' its service, build connection strings from the shared SystemData.Master and BusinessData.Master
' settings, and fill DataTables or open readers. They also check whether databases, tables,
' columns and data files exist, read collation and version, and link tables through DataRelations
' bound to BindingSources. Most public overloads take an eConnString resolved by
' oLIB.GetConnString, or fall back to DataConnectionString, and then pass the work to a
' string-based overload. Failures are mostly shown in a message box or swallowed, and come back as
' Nothing, False, 0 or "". Callers must therefore check results instead of expecting exceptions.
Imports System.Data.SqlClient
Imports System.ServiceProcess
Imports System.Management
Imports Microsoft.Win32

Namespace HisabSys.DataMaster
    Partial Public NotInheritable Class oSQL
        ''' <summary>
        ''' Sentinel for "no timeout given": when a timeout parameter still equals -100, the command
        ''' keeps the SqlCommand default (30 seconds) instead of receiving a negative value.
        ''' </summary>
        Private Const NONQUERY_FAIL As Integer = -100
        ''' <summary>
        ''' True only while the active business data is configured for SQL Server; it is read live
        ''' from BusinessData.Master on every access.
        ''' </summary>
        Public Shared ReadOnly Property IsBusinessDb As Boolean
            Get
                Return BusinessData.Master.DataBaseType = eDataBaseTyp.SQLServer
            End Get
        End Property
        Public Shared Function GetExpr(ByVal FieldName As String, ByVal oBS As BindingSource) As String

            Return ScriptsAll.GetExpr(FieldName, oBS, eDataBaseTyp.SQLServer)
        End Function
        ''' <summary>
        ''' Returns True only when the Windows service of the detected local instance reports
        ''' Running; any error while reading its status yields False after an install prompt.
        ''' </summary>
        Public Shared Function IsServiceRunning() As Boolean
            Dim SQLInstanceName As String = "MSSQLSERVER"
            ' The "MSSQLSERVER" initial value is immediately replaced; GetDefaultInstanceName
            ' itself returns "MSSQLSERVER" when no registered instance is found.
            SQLInstanceName = GetDefaultInstanceName()
            ' A default instance's service is named MSSQLSERVER, while a named instance's service
            ' is "MSSQL$" plus the instance name, so "SQLEXPRESS" becomes "MSSQL$SQLEXPRESS".
            If SQLInstanceName <> "MSSQLSERVER" Then SQLInstanceName = "MSSQL$" & SQLInstanceName
            Dim oServiceController As ServiceController = New ServiceController(SQLInstanceName)

            Dim bIsRunning As Boolean = False
            Try
                ' The ServiceController constructor does not check that the service exists;
                ' reading Status does, and throws when it is absent, which is why the read sits
                ' inside the Try.
                bIsRunning = oServiceController.Status = ServiceControllerStatus.Running
            Catch ex As Exception
                ' Reached when the service cannot be queried (typically not installed); bIsRunning
                ' stays False.
                System.Windows.Forms.MessageBox.Show("Please install SQL Server first.", "HisabSys.oSQL", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try

            Return bIsRunning
        End Function
        ''' <summary>
        ''' Enumerates SQL Server instances visible on the network through SqlDataSourceEnumerator
        ''' and shows each one in its own message box; nothing is returned.
        ''' </summary>
        Public Shared Sub GetServerList()
            Dim ServerName As String = String.Empty
            Dim myServerLocator As Sql.SqlDataSourceEnumerator = _
            Sql.SqlDataSourceEnumerator.Instance
            Dim myTable As DataTable = myServerLocator.GetDataSources()
            For Each row As DataRow In myTable.Rows
                ServerName = String.Empty
                ServerName = CStr(row("ServerName"))
                ' InstanceName is empty or DBNull for default instances, and ToString turns DBNull
                ' into "", so only named instances get a suffix, e.g. "PC1" and "SQLEXPRESS" give
                ' "PC1\SQLEXPRESS".
                If CStr(row("InstanceName").ToString).Length > 0 Then
                    ServerName = ServerName & "\" & row("InstanceName")
                End If
                MessageBox.Show(ServerName)
            Next
        End Sub
        ''' <summary>
        ''' Reads the local instance names registered under HKLM and returns the last value name
        ''' found, or "MSSQLSERVER" when the key is missing or holds no values.
        ''' </summary>
        Private Shared Function GetDefaultInstanceName() As String
            Dim SQLInstanceName As String = "MSSQLSERVER"
            ' The 64-bit registry view is opened explicitly so the lookup sees the native branch
            ' even when this process runs as 32-bit.
            Dim baseKey As RegistryKey = RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, RegistryView.Registry64)

            Dim instanceKey As RegistryKey = Nothing
            If Environment.Is64BitOperatingSystem Then

                ' On a 64-bit system the 64-bit registration branch is read first, then the 32-bit
                ' one.
                instanceKey = baseKey.OpenSubKey("SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL")
                If instanceKey Is Nothing Then
                    ' WOW6432Node holds registrations made by 32-bit installers on a 64-bit
                    ' system.
                    instanceKey = baseKey.OpenSubKey("SOFTWARE\WOW6432Node\Microsoft\Microsoft SQL Server\Instance Names\SQL")
                End If
            Else

                instanceKey = baseKey.OpenSubKey("SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL")
            End If
            If instanceKey Is Nothing Then

                Return SQLInstanceName
            End If

            ' Each value name under the key is one instance; the loop keeps overwriting, so with
            ' several instances only the last enumerated name is returned.
            For Each instanceName As String In instanceKey.GetValueNames
                SQLInstanceName = instanceName
            Next

            Return SQLInstanceName
        End Function
        ''' <summary>
        ''' Writes each registered instance's name, internal id, edition, version and binary path to
        ''' the console, using the same Instance Names\SQL registry key as GetDefaultInstanceName.
        ''' </summary>
        Public Shared Sub xxxx()
            Dim baseKey As RegistryKey = RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, RegistryView.Registry64)

            Dim instanceKey As RegistryKey = Nothing
            If Environment.Is64BitOperatingSystem Then

                instanceKey = baseKey.OpenSubKey("SOFTWARE\WOW6432Node\Microsoft\Microsoft SQL Server\Instance Names\SQL")
            Else

                instanceKey = baseKey.OpenSubKey("SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL")
            End If
            If instanceKey Is Nothing Then

                Return
            End If

            For Each instanceName As String In instanceKey.GetValueNames
                Console.WriteLine("SQL Server instance: {0}", instanceName)
                MessageBox.Show("SQL Server instance: {0} = " & instanceName)
                ' The value stored under an instance name is its internal instance id, which names
                ' that instance's own subtree under Microsoft SQL Server.
                Dim internalInstanceName As String = instanceKey.GetValue(instanceName).ToString
                Console.WriteLine(vbTab & "Internal instance name: {0}", internalInstanceName)

                ' The Setup subkey of that internal id holds the Edition, SQLBinRoot and Version
                ' values read below.
                Dim keyPath As String = String.Format("SOFTWARE\Microsoft\Microsoft SQL Server\{0}\Setup", internalInstanceName)

                Dim instanceSetupKey As RegistryKey = baseKey.OpenSubKey(keyPath, False)
                If instanceSetupKey IsNot Nothing Then
                    Dim edition As String = instanceSetupKey.GetValue("Edition").ToString
                    Dim sqlBinRoot As String = instanceSetupKey.GetValue("SQLBinRoot").ToString
                    Dim version As String = instanceSetupKey.GetValue("Version").ToString
                    Console.WriteLine(vbTab & "Edition         : {0}", edition)
                    Console.WriteLine(vbTab & "Version         : {0}", version)
                    Console.WriteLine(vbTab & "Path to instance: {0}", sqlBinRoot)
                End If
            Next

        End Sub
        ''' <summary>
        ''' Builds a SQL authentication connection string for a given catalog and credentials,
        ''' pointing to the configured TcpIpAddress or, when that is empty, to the local default
        ''' port.
        ''' </summary>
        Public Shared Function mkConnString(ByVal cDataBaseNm As String, ByVal usr As String, ByVal pwd As String) As String
            Dim sConString As String
            If SystemData.Master.TcpIpAddress.Length > 0 Then
                sConString = "Data Source=" & SystemData.Master.TcpIpAddress & ";"
            Else
                sConString = "Data Source=127.0.0.1,1433;"
            End If
            sConString &= "Initial Catalog = "
            Dim sUser As String = "User ID = "
            Dim sPass As String = "password = "
            Dim sProvider As String = "providerName = System.Data.SqlClient"

            Return sConString & cDataBaseNm & ";" & sUser & usr & ";" & sPass & pwd & ";"
        End Function

        ''' <summary>
        ''' Same server and business credentials as the active data, but for any database name, e.g.
        ''' "master" in IsDatabaseExist5.
        ''' </summary>
        Friend Shared Function ConnStringOfAnyBusiness(ByVal cDataBaseNm As String) As String
            Return oSQL.mkConnString(cDataBaseNm, BusinessData.Master.UserId, BusinessData.Master.DataFilePwd)
        End Function
        ''' <summary>
        ''' Connection string of the active business data, or "" when the data is not SQL Server or
        ''' is not yet initiated; with "" any later SqlConnection.Open fails, so callers get the
        ''' error path of the method they used.
        ''' </summary>
        Friend Shared ReadOnly Property DataConnectionString() As String
            Get
                If BusinessData.Master.DataBaseType = eDataBaseTyp.SQLServer Then
                    If BusinessData.Master.IsInitiated Then
                        Return BusinessData.Master.ConnString
                    Else
                        Return ""
                    End If
                Else
                    Return ""
                End If
            End Get
        End Property
        ''' <summary>
        ''' Connection to the login database using the login name and password from
        ''' SystemData.Master; GetDbCollation runs its query through this.
        ''' </summary>
        Friend Shared ReadOnly Property MasterConnString() As String
            Get
                Return oSQL.mkConnString(SystemData.Master.LoginDatabase, SystemData.Master.LoginNm, SystemData.Master.LoginPwd)
            End Get
        End Property
        Public Shared Function getNewConnection(eConString As eConnString) As SqlConnection
            Return getNewConnection(oLIB.GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Returns an already opened connection; the caller owns it and must close or dispose it,
        ''' and an Open failure propagates as an exception.
        ''' </summary>
        Public Shared Function getNewConnection(connString As String) As SqlConnection
            Dim oConn1 As SqlConnection = New SqlConnection(connString)
            oConn1.Open()
            Return oConn1
        End Function
        ''' <summary>
        ''' Only for guidanace
        ''' </summary>
        ''' <param name="connString"></param>
        ''' <remarks></remarks>
        Private Shared Sub ConnectToData(ByVal connString As String)
            Using c As New SqlConnection(connString)
                Dim supplierDataAdapter As New SqlDataAdapter()
                ' Mapping the adapter's default "Table" name to "Suppliers" makes Fill create the
                ' table under that name, which the relation below looks up.
                supplierDataAdapter.TableMappings.Add("Table", "Suppliers")

                Using s As New SqlCommand()
                    s.Connection = c

                    s.CommandText = _
                        "SELECT SupplierID, CompanyName FROM dbo.Suppliers;"

                    c.Open()
                    Try
                        Dim suppliersDataSet As New DataSet("Suppliers")
                        supplierDataAdapter.Fill(suppliersDataSet)

                        Dim productDataAdapter As New SqlDataAdapter()
                        productDataAdapter.TableMappings.Add("Table", "Products")
                        Dim productsCommand As New SqlCommand( _
                            "SELECT ProductID, SupplierID FROM dbo.Products;", c)
                        productDataAdapter.SelectCommand = productsCommand
                        productDataAdapter.Fill(suppliersDataSet)

                        Dim supplierIDColumn As DataColumn = _
                            suppliersDataSet.Tables("Suppliers").Columns("SupplierID")
                        Dim productSupplierIDColumn As DataColumn = _
                            suppliersDataSet.Tables("Products").Columns("SupplierID")

                        ' The relation can only be built after both tables are filled into the
                        ' same DataSet, because it links columns of the two tables.
                        Dim prodSuppRelation As New DataRelation( _
                            "SuppliersProducts", supplierIDColumn, productSupplierIDColumn)
                        suppliersDataSet.Relations.Add(prodSuppRelation)

                        Console.WriteLine( _
                            "The {0} DataRelation has been created.", _
                            prodSuppRelation.RelationName)

                    Catch ex As SqlException
                    End Try

                End Using
            End Using
        End Sub

        ''' <summary>
        ''' Runs the query on the connection resolved for eConString into a new DataSet.
        ''' </summary>
        Public Shared Function openQuery(sql As String, eConString As eConnString, Optional ByVal timOut As Integer = NONQUERY_FAIL) As DataTable
            Return openQuery(sql, oLIB.GetConnString(eConString), Nothing, timOut)
        End Function
        ''' <summary>
        ''' Fills the query result into ds, or into a new DataSet when ds is Nothing, and returns
        ''' the filled table with its adapter, alias, SQL, key field and connection string attached;
        ''' on any error it reports it and returns Nothing.
        ''' </summary>
        Public Shared Function openQuery(sql As String, connString As String, Optional ByVal ds As DataSet = Nothing, Optional ByVal timOut As Integer = NONQUERY_FAIL) As DataTable
            ' The table name extracted from the SQL becomes both the DataTable name passed to Fill
            ' and the stored TableAlias.
            Dim cTableNm As String = CommonAll.GetTableNmFromSql(sql)

            Using conx As New SqlConnection(connString)
                Dim adapter As New SqlDataAdapter()
                adapter.SelectCommand = New SqlCommand(sql, conx)
                Try
                    Dim ds2 As DataSet = Nothing
                    ' Passing an existing DataSet adds the new table beside the ones already
                    ' there, which ThreeTablesRelation relies on to relate them.
                    If ds IsNot Nothing Then
                        ds2 = ds
                    Else
                        ds2 = New DataSet
                    End If
                    conx.Open()
                    ' Example: timOut 120 sets a 120-second timeout; an omitted timOut stays -100
                    ' and leaves the default in place.
                    If timOut <> NONQUERY_FAIL Then
                        adapter.SelectCommand.CommandTimeout = timOut
                    End If
                    ' Fill is given the extracted name, so a new name adds a table at the end of
                    ' ds2's table collection.
                    adapter.Fill(ds2, cTableNm)
                    ' The last table is taken as the one just filled, which holds when cTableNm
                    ' was not already present in a supplied DataSet.
                    Dim dt As DataTable = ds2.Tables(ds2.Tables.Count - 1)
                    conx.Close()
                    '-------------
                    Dim KeyField As String = ""
                    ' The key field is derived from the adapter after the connection is closed;
                    ' only the adapter's command is needed for this.
                    KeyField = DExtendedProps.GetKeyField(adapter)
                    '-------------
                    DExtendedProps.SetProperties(dt, eDataTableExtendedProperties.myAdapter, adapter)
                    DExtendedProps.SetProperties(dt, eDataTableExtendedProperties.TableAlias, cTableNm)
                    DExtendedProps.SetProperties(dt, eDataTableExtendedProperties.mySql, sql)
                    DExtendedProps.SetProperties(dt, eDataTableExtendedProperties.KeyField, KeyField)
                    DExtendedProps.SetProperties(dt, eDataTableExtendedProperties.ConnString, connString)

                    Return dt
                Catch ex As Exception
                    oLIB.ErrMessage(ex, "oSQL.openQuery()", True)
                    ' Callers must test for Nothing; the Using block has already disposed the
                    ' connection.
                    Return Nothing
                End Try
            End Using
        End Function
        ''' <summary>
        ''' Runs against the active business connection; yields Nothing when that connection string
        ''' is "".
        ''' </summary>
        Public Shared Function openQuery(sql As String, Optional ByVal timOut As Integer = NONQUERY_FAIL) As DataTable
            Return openQuery(sql, oSQL.DataConnectionString, Nothing, timOut)
        End Function
        Public Shared Function Reader(sql As String) As SqlDataReader
            Return Reader(sql, oSQL.DataConnectionString)
        End Function
        Public Shared Function Reader(sql As String, eConString As eConnString) As SqlDataReader
            Return Reader(sql, oLIB.GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Returns an open reader, or Nothing after a message box when opening or executing fails,
        ''' so callers must check for Nothing before reading.
        ''' </summary>
        Public Shared Function Reader(sql As String, connString As String) As SqlDataReader
            Dim rdr As SqlDataReader = Nothing
            ' The connection is not disposed here because the returned reader needs it open; it
            ' stays open until the caller closes the reader.
            Dim conx As New SqlConnection(connString)
            Dim cmd As New SqlCommand(sql, conx)
            Try
                conx.Open()
                ' CloseConnection ties the connection's lifetime to the reader: closing the reader
                ' also closes the connection, so the caller must always close the reader.
                rdr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Catch ex As Exception
                conx.Dispose()
                MessageBox.Show(ex.Message, "oSQL.Reader()")
            End Try
            Return rdr
        End Function
        Public Shared Function GetDataTable(ByRef ds As DataSet, sql As String, eConString As eConnString) As DataTable
            Return GetDataTable(ds, sql, oLIB.GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Like openQuery but fills the caller's DataSet, which must not be Nothing, and reports
        ''' errors with a plain message box; the same extended properties are attached to the
        ''' returned table.
        ''' </summary>
        Public Shared Function GetDataTable(ByRef ds As DataSet, sql As String, connString As String) As DataTable
            Dim cTableNm As String = CommonAll.GetTableNmFromSql(sql)
            Dim conx As New SqlConnection(connString)
            Dim adapter As New SqlDataAdapter()
            adapter.SelectCommand = New SqlCommand(sql, conx)
            Try
                conx.Open()
                ' The table named from the SQL is added to ds, so successive calls build up ds in
                ' call order, as ParentChildRelation relies on.
                adapter.Fill(ds, cTableNm)
                Dim dt As DataTable = ds.Tables(ds.Tables.Count - 1)
                conx.Close()
                '-------------
                Dim KeyField As String = ""
                KeyField = DExtendedProps.GetKeyField(adapter)
                '-------------
                DExtendedProps.SetProperties(dt, eDataTableExtendedProperties.myAdapter, adapter)
                DExtendedProps.SetProperties(dt, eDataTableExtendedProperties.TableAlias, cTableNm)
                DExtendedProps.SetProperties(dt, eDataTableExtendedProperties.mySql, sql)
                DExtendedProps.SetProperties(dt, eDataTableExtendedProperties.KeyField, KeyField)
                DExtendedProps.SetProperties(dt, eDataTableExtendedProperties.ConnString, connString)

                Return dt
            Catch ex As Exception
                ' The connection is disposed only on failure here; on success it was closed before
                ' the properties were set.
                conx.Dispose()
                MessageBox.Show(ex.Message)
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Opens the connection unless it is already Open and returns True when it ends up open;
        ''' states such as Broken make Open throw, which is reported with the current state and
        ''' returns False.
        ''' </summary>
        Public Shared Function OpenThisConnection(ByRef oConn1 As SqlConnection) As Boolean
            OpenThisConnection = False
            Try
                'Check Conn
                If oConn1.State = ConnectionState.Open Then
                Else
                    oConn1.Open()
                End If
                OpenThisConnection = True
            Catch Excep As Exception
                MsgBox(Excep.Message & Chr(13) & "Cur State: " & oConn1.State.ToString(), MsgBoxStyle.Critical, "oSQL.OpenThisConnection")
                OpenThisConnection = False
            End Try
        End Function
        ''' <summary>
        ''' Closes the connection unless it is already Closed; returns True on success, or False
        ''' after a message box.
        ''' </summary>
        Public Shared Function CloseThisConnection(ByRef oConn1 As SqlConnection) As Boolean
            CloseThisConnection = False
            Try
                'Check Conn
                If oConn1.State = ConnectionState.Closed Then
                Else
                    oConn1.Close()
                End If
                CloseThisConnection = True
            Catch Excep As Exception
                MsgBox(Excep.Message, MsgBoxStyle.Critical, "oSQL.CloseThisConnection")
                CloseThisConnection = False
            End Try
        End Function

        Public Shared Function IsTableExist(ByVal tblNm As String, eConString As eConnString) As Boolean
            Return IsTableExist(tblNm, oLIB.GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Checks the "Tables" schema collection of the connected database for a base table with
        ''' the given name, comparing case-insensitively with the input trimmed; views never match,
        ''' and any connection or schema error gives False.
        ''' </summary>
        Public Shared Function IsTableExist(ByVal tblNm As String, ByVal conString As String) As Boolean
            IsTableExist = False
            Try
                Dim blnIsExists As Boolean = False
                Using oConn1 As SqlConnection = New SqlConnection(conString)
                    If OpenThisConnection(oConn1) Then
                        Dim dtTables As New DataTable
                        ' Columns of the "Tables" schema are TABLE_CATALOG, TABLE_SCHEMA,
                        ' TABLE_NAME and TABLE_TYPE, so index 2 is the name and index 3 the type.
                        dtTables = oConn1.GetSchema("Tables")
                        For Each row As DataRow In dtTables.Rows
                            If row(3) = "BASE TABLE" Then
                                ' Example: tblNm " customers " is trimmed and upper-cased to
                                ' "CUSTOMERS" and matches a table named "Customers" in any schema.
                                If CStr(row(2).ToString.ToUpper) = CStr(tblNm.ToUpper.Trim) Then
                                    blnIsExists = True
                                    Exit For
                                End If
                            End If
                        Next
                        oConn1.Close()
                        IsTableExist = blnIsExists
                    End If
                End Using
            Catch ex As Exception
                IsTableExist = False
            Finally

            End Try
        End Function

        Public Shared Function IsDatabaseExist(ByVal eConString As eConnString) As Boolean
            Return IsDatabaseExist(oLIB.GetConnString(eConString))
        End Function
        ''' <summary>
        ''' True only if a connection with this string opens, which needs the server reachable, the
        ''' login accepted and the catalog present; any of these failing gives False.
        ''' </summary>
        Public Shared Function IsDatabaseExist(ByVal conString As String) As Boolean
            IsDatabaseExist = False
            Try
                Using oConn1 As SqlConnection = New SqlConnection(conString)
                    oConn1.Open()
                    oConn1.Close()
                    IsDatabaseExist = True
                End Using
            Catch ex As Exception
                If SystemData.Master.z_user Then
                End If
            Finally
            End Try
        End Function
        ''' <summary>
        ''' Returns the internal version of an attached database, or reads it from an unattached
        ''' data file; with bGetDbName it returns the database name stored in that file instead. An
        ''' empty name, a missing file or a failed read gives "".
        ''' </summary>
        Public Shared Function DataVer(ByVal cDbName As String, Optional ByVal path As String = "", Optional bGetDbName As Boolean = False) As String
            DataVer = ""
            If cDbName.Length > 0 Then
                Dim curVer As String

                ' An attached database is answered by the server through DATABASEPROPERTYEX on the
                ' master or login connection, without touching any file.
                If IsDatabaseExist5(cDbName) Then
                    curVer = "select DATABASEPROPERTYEX(" & oLIB.Strings.ToSave(cDbName) & ",'version')"
                    DataVer = CStr(oSQL.Run.Scalar(curVer, eConnString.MasterOrLogin))
                    Exit Function
                End If

                Dim cfile As String = oLIB.Files.ForceExt(cDbName, "mdf")
                If path.Length > 0 Then
                Else
                    'use xml configed path
                    path = SystemData.Master.RootDataPath
                End If
                ' path and file are joined directly, so path must end with a separator: "D:\Data\"
                ' gives "D:\Data\" plus the file name, whereas "D:\Data" would run the two
                ' together.
                If System.IO.File.Exists(path & cfile) Then
                Else
                    Exit Function
                End If

                ' DBCC CHECKPRIMARYFILE with option 2 reads the header of a detached primary data
                ' file and returns property/value rows.
                curVer = "dbcc checkprimaryfile(" & oLIB.Strings.ToSave(path & cfile) & ",2) "
                Dim nCounter As Integer
                nCounter = -1
                Dim rdr As SqlDataReader
                rdr = oSQL.Reader(curVer, eConnString.MasterOrLogin)
                If rdr IsNot Nothing AndAlso rdr.HasRows Then
                    ' nCounter starts at -1, so the first row read is 0: row 0 is taken as the
                    ' database name and row 1 as the version.
                    While rdr.Read()
                        nCounter = nCounter + 1
                        If bGetDbName Then
                            If (nCounter = 0) Then DataVer = rdr.Item("value").ToString()
                        Else
                            If (nCounter = 1) Then DataVer = rdr.Item("value").ToString()
                        End If

                    End While
                Else
                End If
                ' Closing the reader also closes its connection because Reader opens it with
                ' CloseConnection.
                If rdr IsNot Nothing Then rdr.Close()

            Else
                Exit Function
            End If
        End Function
        ''' <summary>
        ''' Version of the master database, which always takes the attached-database branch when
        ''' master is reachable.
        ''' </summary>
        Public Shared Function DataVer() As String
            Return DataVer("master")
        End Function
        ''' <summary>
        ''' Returns the database name stored in a data file, but only when no database of that name
        ''' is attached yet; otherwise, or for an empty name, it returns "".
        ''' </summary>
        Public Shared Function GetDbNameFromMdf(ByVal cDbName As String, Optional ByVal path As String = "") As String
            GetDbNameFromMdf = ""
            If cDbName.Length > 0 Then
                If IsDatabaseExist5(cDbName) Then
                    Return "" 'already exist
                End If
                Return DataVer(cDbName, path, True)
            End If
        End Function
        ''' <summary>
        ''' True only when both the data file and its log file, built from cDbName and cDbName &amp;
        ''' "_log", exist in path (or in RootDataPath when path is empty).
        ''' </summary>
        Public Shared Function IsMdfFileExist(ByVal cDbName As String, Optional ByVal path As String = "") As Boolean
            IsMdfFileExist = False

            If cDbName.Length > 0 Then
                Dim cfile As String = oLIB.Files.ForceExt(cDbName, "mdf")
                Dim logFile As String = oLIB.Files.ForceExt(cDbName & "_log", "ldf")

                If path.Length > 0 Then
                Else
                    'use xml configed path
                    path = SystemData.Master.RootDataPath
                End If


                If System.IO.File.Exists(path & cfile) AndAlso System.IO.File.Exists(path & logFile) Then
                    Return True
                Else

                End If
            Else

            End If
        End Function
        Shared Function GetSchemaBs(ByVal schemaType As eSchemaTyp, eConString As eConnString) As System.Windows.Forms.BindingSource
            Return GetSchemaBs(schemaType, oLIB.GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Delegates to CommonAll.GetSchemaBs with the SQL Server database type fixed.
        ''' </summary>
        Shared Function GetSchemaBs(ByVal schemaType As eSchemaTyp, ByVal conString As String) As System.Windows.Forms.BindingSource
            Return CommonAll.GetSchemaBs(schemaType, conString, eDataBaseTyp.SQLServer)
        End Function


        Public Shared Function GetTableListBs(eConString As eConnString) As BindingSource
            Return GetTableListBs(oLIB.GetConnString(eConString))
        End Function

        ''' <summary>
        ''' Compares the collation of the active catalog with that of cServerDataBase;
        ''' GetDbCollation returns "" for a database that does not exist, so two missing databases
        ''' compare as matched.
        ''' </summary>
        Public Shared Function IsDbCollationMatched(ByVal cServerDataBase As String, Optional ByVal bAlter As Boolean = False) As Boolean
            Dim myCol As String = oSQL.GetCatalogCollation()
            Dim curCol As String = oSQL.GetDbCollation(cServerDataBase)
            If bAlter Then
                If myCol <> curCol Then
                End If
            End If
            Return myCol = curCol
        End Function
        ''' <summary>
        ''' True when both databases report the same collation string, including both being "".
        ''' </summary>
        Public Shared Function IsDbCollationMatched(ByVal db As String, ByVal db2 As String) As Boolean
            Dim myCol As String = ""
            Dim curCol As String = ""

            myCol = oSQL.GetDbCollation(db)
            curCol = oSQL.GetDbCollation(db2)
            Return myCol = curCol
        End Function

        ''' <summary>
        ''' Reads the collation from sys.databases over the login connection after confirming the
        ''' database exists; a missing database or any error returns "".
        ''' </summary>
        Public Shared Function GetDbCollation(ByVal cServerDataBase As String) As String
            GetDbCollation = ""
            Try
                Dim cSql As String = "SELECT collation_name FROM sys.databases WHERE name=" & ModuleSystem.ToSave(cServerDataBase)
                ' The existence check goes through the master connection with business
                ' credentials, while the collation query uses MasterConnString.
                If oSQL.IsDatabaseExist5(cServerDataBase) Then
                    Dim conString As String = oSQL.MasterConnString
                    GetDbCollation = CStr(oSQL.Run.GetValue(cSql, conString))
                End If

            Catch ex As Exception
            Finally

            End Try

            Return GetDbCollation
        End Function
        Public Shared Function GetCatalogCollation() As String
            Return oSQL.GetDbCollation(BusinessData.Master.DataCatalog)
        End Function

        ''' <summary>
        ''' Returns a BindingSource over the names of all tables in the connected database; when the
        ''' query fails openQuery returns Nothing and the BindingSource has no data.
        ''' </summary>
        Public Shared Function GetTableListBs(ByVal conString As String) As BindingSource
            Dim bs As New BindingSource
            Try
                Dim cSql As String = "SELECT [name] FROM sys.tables "
                bs.DataSource = openQuery(cSql, conString, Nothing, NONQUERY_FAIL)

            Catch ex As Exception
            Finally

            End Try
            Return bs
        End Function
        ''' <summary>
        ''' True when the table exists and its result set contains colNm, matched case-insensitively
        ''' as DataColumnCollection.Contains does.
        ''' </summary>
        Public Shared Function IsColumnExist(ByVal tblNm As String, ByVal colNm As String, ByVal conString As String) As Boolean
            If oSQL.IsTableExist(tblNm, conString) Then
                ' WHERE 1=0 returns no rows but still returns the full column schema, so only
                ' metadata comes back.
                Dim dt As DataTable = oSQL.openQuery("SELECT TOP 1 * FROM " & tblNm & " WHERE 1=0 ", conString, Nothing, NONQUERY_FAIL)
                Return dt IsNot Nothing AndAlso dt.Columns.Contains(colNm)
            Else
                Return False
            End If
        End Function
        Public Shared Function IsColumnExist(ByVal tblNm As String, ByVal colNm As String, eConString As eConnString) As Boolean
            Return IsColumnExist(tblNm, colNm, oLIB.GetConnString(eConString))
        End Function
        Public Shared Function IsColumnExist(ByVal tblNm As String, ByVal colNm As String) As Boolean
            Return IsColumnExist(tblNm, colNm, oSQL.DataConnectionString)
        End Function
        ''' <summary>
        ''' Checks the row's own table, with no database round trip.
        ''' </summary>
        Public Shared Function IsColumnExist(ByVal r As DataRow, ByVal colNm As String) As Boolean
            Return r.Table.Columns.Contains(colNm)
        End Function
        ''' <summary>
        ''' Loads a parent and a child table into a new DataSet and links them with a DataRelation
        ''' named from both tables; on failure the DataSet is returned with whatever loaded, after a
        ''' message box.
        ''' </summary>
        Public Shared Function ParentChildRelation(ByVal ParentName As String, ByVal ParentRelaFld As String, _
                                                   ByVal ChildName As String, ByVal ChildRelaFld As String, _
                                                   Optional ByVal connString As String = "") As System.Data.DataSet
            Dim bRelated As Boolean = False
            Dim ds As DataSet = New DataSet()
            Try
                If connString.Length > 0 Then
                Else
                    connString = oSQL.DataConnectionString
                End If
                Dim cSql As String = "SELECT * FROM " & ParentName
                ' This replaces the SELECT * just built with an explicit field list from
                ' CommaSeparatedList.ListOfFields; the child query below is rebuilt the same way.
                cSql = "SELECT " & CommaSeparatedList.ListOfFields(ParentName, connString, True) & " FROM " & ParentName
                Dim cSqlChild As String = "SELECT * FROM " & ChildName
                cSqlChild = "SELECT " & CommaSeparatedList.ListOfFields(ChildName, connString, True) & " FROM " & ChildName

                'We will relate these tablse
                Dim relationName As String
                ' Example: "Orders" and "Lines" give the relation name "RelateORDERS2LINES".
                relationName = "Relate" & ParentName.ToUpper()
                relationName = relationName & "2" & ChildName.ToUpper()


                If connString.Length > 0 Then
                Else
                End If

                'Table#1
                Dim oDt1 As DataTable = GetDataTable(ds, cSql, connString)
                'Table#2
                Dim oDt2 As DataTable = GetDataTable(ds, cSqlChild, connString)
                ' Because ds starts empty and each GetDataTable call adds its table, index 0 is
                ' the parent and index 1 the child; if a load failed, the index lookup throws and
                ' the catch shows the message.
                Dim oRel As DataRelation = New DataRelation(relationName, ds.Tables(0).Columns(ParentRelaFld), ds.Tables(1).Columns(ChildRelaFld))
                ds.Relations.Add(oRel)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            Return ds
        End Function
        ''' <summary>
        ''' Adds two tables to the DataSet that owns bs1's table, relates table 0 to 1 and 1 to 2,
        ''' and chains bs2 and bs3 so each shows the child rows of the current row above it.
        ''' </summary>
        Public Shared Function ThreeTablesRelation(ByVal bs1 As BindingSource, ByVal bs2 As BindingSource, ByVal bs3 As _
                                           BindingSource, ByVal ParentRelaFld As String, _
                                           ByVal ChildRelaFld As String, ByVal childTableName As String, _
                                           ByVal ChildRelaFldFor3 As String, ByVal ChildRelaFld3 As String, ByVal childTable3 As String, _
                                           Optional ByVal connString As String = "", _
                                           Optional ByVal bConstraints As Boolean = False, Optional ByVal bNesting As Boolean = False) As System.Data.DataSet
            If ModuleSystem.IsEmpty(connString) Then
                connString = oSQL.DataConnectionString
            End If
            Dim ds As DataSet = New DataSet()
            Try
                ' bs1.DataSource must be a DataTable that already belongs to a DataSet; if it
                ' belongs to none, ds becomes Nothing and the method returns Nothing after the
                ' message.
                Dim dt As DataTable = CType(bs1.DataSource, DataTable)
                ds = dt.DataSet
                Dim cSqlChild As String = "SELECT * FROM " & childTableName
                ' The child tables are filled into that same DataSet so the relations can link
                ' them; the index lookups below expect bs1's table to be its only table
                ' beforehand.
                Dim sChildDt As DataTable = oSQL.openQuery(cSqlChild, connString, ds, NONQUERY_FAIL)

                Dim cSqlChild3 As String = "SELECT * FROM " & childTable3
                Dim sChildDt3 As DataTable = oSQL.openQuery(cSqlChild3, connString, ds, NONQUERY_FAIL)

                ' With bConstraints True the relations also create a unique constraint on the
                ' parent column and a foreign-key constraint on the child column, so the data must
                ' already satisfy them.
                Dim oPrimaryKey As DataColumn = ds.Tables(0).Columns(ParentRelaFld)
                Dim oForeignKey As DataColumn = ds.Tables(1).Columns(ChildRelaFld)

                Dim relation1 As String = "RelateTable1ToTable2"
                Dim relation2 As String = "RelateTable2ToTable3"
                Dim drt12 As New DataRelation(relation1, oPrimaryKey, oForeignKey, bConstraints)
                Dim drt23 As New DataRelation(relation2, ds.Tables(1).Columns(ChildRelaFldFor3), ds.Tables(2).Columns(ChildRelaFld3), bConstraints)
                ' Nested only changes how related rows are written and read as XML; the binding
                ' works either way.
                drt12.Nested = bNesting
                drt23.Nested = bNesting
                ds.Relations.Add(drt12)
                ds.Relations.Add(drt23)

                ' Setting DataSource to bs1 and DataMember to the relation name makes bs2 list
                ' only the children of bs1's current row, and it follows as bs1's position moves.
                bs2.DataSource = bs1
                bs2.DataMember = relation1

                bs3.DataSource = bs2
                bs3.DataMember = relation2
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            Return ds
        End Function
        Public Shared Function RecCountTotal(ByVal tblNm As String) As Integer
            Return RecCountTotal(tblNm, oSQL.DataConnectionString)
        End Function
        Public Shared Function RecCountTotal(ByVal tblNm As String, eConString As eConnString) As Integer
            Return RecCountTotal(tblNm, oLIB.GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Counts rows from partition statistics instead of scanning the table, summing every
        ''' partition of the heap or clustered index; any failure, including a result CInt cannot
        ''' convert, returns 0.
        ''' </summary>
        Public Shared Function RecCountTotal(ByVal tblNm As String, ByVal conString As String) As Integer
            Dim r As Integer = 0
            Try
                ' index_id 0 is a heap and 1 a clustered index, so index_id < 2 counts each row
                ' once and skips nonclustered indexes; quotes in the name are doubled, so O'Hara
                ' becomes 'O''Hara'.
                Dim sSql As String = "SELECT Total_Rows = SUM(st.row_count) FROM sys.dm_db_partition_stats st WHERE object_name(object_id) = '" & tblNm.Replace("'", "''") & "' AND st.index_id < 2 "
                r = CInt(oSQL.Run.Scalar(sSql, conString))
            Catch ex As Exception
            End Try
            Return r
        End Function

        ''' <summary>
        ''' Checks the table in the named database, using the business server and credentials.
        ''' </summary>
        Public Shared Function IsDbTableExist(ByVal tblNm As String, ByVal dbName As String) As Boolean
            Return IsTableExist5(tblNm, ConnStringOfAnyBusiness(dbName))
        End Function

        ''' <summary>
        ''' The company code is turned into a database name through GetNewServerDatabaseNameForNewCo
        ''' before the same check is made.
        ''' </summary>
        Public Shared Function IsCoTableExist(ByVal tblNm As String, ByVal CoCode As String) As Boolean
            Dim dbNm As String = SystemData.Company.Server.GetNewServerDatabaseNameForNewCo(CoCode)
            Return IsTableExist5(tblNm, ConnStringOfAnyBusiness(dbNm))
        End Function
        Public Shared Function IsTableExist5(ByVal tblNm As String) As Boolean
            Return IsTableExist5(tblNm, oLIB.GetConnString(eConnString.BussinessOrData))
        End Function
        Public Shared Function IsTableExist5(ByVal tblNm As String, eConString As eConnString) As Boolean
            Return IsTableExist5(tblNm, oLIB.GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Counts matching names in sys.tables, so the comparison follows the database collation
        ''' and views never match; any error gives False.
        ''' </summary>
        Public Shared Function IsTableExist5(ByVal tblNm As String, ByVal conString As String) As Boolean
            IsTableExist5 = False
            Try
                Dim blnIsExists As Boolean = False
                Dim sSql As String = "SELECT COUNT([name]) FROM sys.tables WHERE [name]=" & oLIB.Strings.ToSave(tblNm)
                blnIsExists = oSQL.Run.Scalar(sSql, conString) > 0
                IsTableExist5 = blnIsExists
            Catch ex As Exception
                IsTableExist5 = False
            Finally

            End Try
        End Function

        ''' <summary>
        ''' Returns the physical path from the first row of sys.database_files of dbNm, or "" when
        ''' the database does not exist or any step fails.
        ''' </summary>
        Public Shared Function GetDatabaseLoc(ByVal dbNm As String) As String
            GetDatabaseLoc = ""
            Try
                Dim conStringDb As String = mkConnString(dbNm, BusinessData.Master.DataPath, BusinessData.Master.DataFilePwd)
                If oSQL.IsDatabaseExist(dbNm, conStringDb) Then
                    Dim cSqlDb As String = "SELECT TOP 1 [physical_name] FROM sys.database_files "
                    GetDatabaseLoc = CStr(oSQL.Run.Scalar(cSqlDb, conStringDb))
                End If
            Catch ex As Exception
                If SystemData.Master.z_user Then
                End If
            Finally

            End Try
        End Function

        Public Shared Function IsDatabaseExist(ByVal dbNm As String, ByVal eConString As eConnString) As Boolean
            Return IsDatabaseExist(dbNm, oLIB.GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Counts dbNm in sys.databases over the supplied connection; the catalog in that string
        ''' only has to be reachable, and any error leaves the result False.
        ''' </summary>
        Public Shared Function IsDatabaseExist(ByVal dbNm As String, ByVal conString As String) As Boolean
            IsDatabaseExist = False
            Try
                Dim blnIsExists As Boolean = False
                Dim sSql As String = "SELECT COUNT([name]) FROM sys.databases WHERE [name]=" & oLIB.Strings.ToSave(dbNm)
                blnIsExists = oSQL.Run.Scalar(sSql, conString) > 0
                IsDatabaseExist = blnIsExists
            Catch ex As Exception
                If SystemData.Master.z_user Then
                End If
            Finally
            End Try
        End Function
        ''' <summary>
        ''' Always asks the server's master database through the business credentials, so it works
        ''' before the target database is known to exist.
        ''' </summary>
        Public Shared Function IsDatabaseExist5(ByVal dbNm As String) As Boolean
            IsDatabaseExist5 = False
            Dim conString As String = ConnStringOfAnyBusiness("master")
            Try
                Dim blnIsExists As Boolean = False
                Dim sSql As String = "SELECT COUNT([name]) FROM sys.databases WHERE [name]=" & oLIB.Strings.ToSave(dbNm)
                blnIsExists = oSQL.Run.Scalar(sSql, conString) > 0
                IsDatabaseExist5 = blnIsExists
            Catch ex As Exception
                If SystemData.Master.z_user Then
                End If
                IsDatabaseExist5 = False
            Finally
            End Try
        End Function
        ''' <summary>
        ''' Checks the view against the connection resolved for eConnString.BussinessOrData.
        ''' </summary>
        Public Shared Function IsViewExist(ByVal viewNm As String) As Boolean
            Return IsViewExist(viewNm, oLIB.GetConnString(eConnString.BussinessOrData))
        End Function
    End Class

End Namespace
