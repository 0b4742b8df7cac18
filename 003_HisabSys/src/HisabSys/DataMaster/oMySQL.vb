' Builds ODBC connection strings for a MySQL server on localhost and supplies the shared
' data-access entry points: opening connections, filling tables, readers, counts and existence
' checks. Most public methods come in pairs, where the eConnString overload resolves the string
' through oLIB.GetConnString and calls the string overload. openQuery and GetDataTable stamp each
' loaded DataTable with its adapter, alias, SQL, key field and connection string as extended
' properties. The BindingSource-based delete and update commands read these back to find the key
' field. Failures come back as Nothing, False or 0, and in most methods the message box appears
' only when SystemData.Master.z_user is set.
Imports System.Data.Odbc
Namespace HisabSys.DataMaster

Partial Public Class oMySQL

#Region "Connection String"
#Region "Connection String --INTERNAl"


    ''' <summary>
    ''' For database acct, user u and password p the result is the driver entry followed by
    ''' Server=localhost;Database=acct;User=u;Password=p;Option=3;, with the server fixed to
    ''' localhost.
    ''' </summary>
    Public Shared Function mkConnString(ByVal cDataBaseNm As String, _
                               ByVal usr As String, _
                               ByVal pwd As String) As String
        'DRIVER = {MySQL ODBC 3.51 Driver}; SERVER = myServerAddress; PORT = 3306;
        ' DATABASE = myDataBase; UID = myUsername; PASSWORD = myPassword; OPTION = 3

        Dim connStr As String = "Driver={MySQL ODBC 5.2w Driver};"
        connStr += "Server=" + "localhost" + ";"
        connStr += "Database="

        Dim sUsr As String = "User="
        Dim sPwd As String = "Password="

        Return connStr + cDataBaseNm + ";" + sUsr + usr + ";" + sPwd + pwd + ";Option=3;"
    End Function

    ''' <summary>
    ''' Default for the overloads that take no connection; it is empty unless the business database
    ''' is MySQL and initiated, so those calls fail at Open otherwise.
    ''' </summary>
    Friend Shared ReadOnly Property DataConnectionString() As String
        Get
            If BusinessData.Master.DataBaseType = eDataBaseTyp.MySQL AndAlso BusinessData.Master.IsInitiated Then
                Return BusinessData.Master.ConnString
            Else
                Return ""
            End If
        End Get
    End Property


    ''' <summary>
    ''' Both master strings point at the login database; this one signs in with the business user id
    ''' and data-file password, and MasterConnString with the system login name and password.
    ''' </summary>
    Friend Shared ReadOnly Property MasterBusinessConnString() As String
        Get
            Return mkConnString(SystemData.Master.LoginDatabase, _
                                BusinessData.Master.UserId, BusinessData.Master.DataFilePwd)
        End Get
    End Property

    Friend Shared ReadOnly Property MasterConnString() As String
        Get
            Return mkConnString(SystemData.Master.LoginDatabase, _
                                SystemData.Master.LoginNm, SystemData.Master.LoginPwd)
        End Get
    End Property

    Public Shared Function getNewConnection(ByVal eConString As eConnString) As OdbcConnection
        getNewConnection = getNewConnection(oLIB.GetConnString(eConString))
    End Function
    ''' <summary>
    ''' Returns the connection already open, and the caller owns it, including closing it; a failure
    ''' to open is not caught here and reaches the caller.
    ''' </summary>
    Public Shared Function getNewConnection(connString As String) As OdbcConnection
        getNewConnection = New OdbcConnection(connString)
        getNewConnection.Open()
    End Function


#End Region


#End Region

#Region "Connection --OPEN"
    Public Shared Function openQuery(ByVal sql As String, ByVal eConString As eConnString) As DataTable
        openQuery = openQuery(sql, oLIB.GetConnString(eConString))
    End Function
    Public Shared Function openQuery(ByVal sql As String, ByVal connString As String) As DataTable
        ' The table name parsed from the SQL is passed to Fill, so the filled table carries it as
        ' its TableName.
        Dim tableNm As String = CommonAll.GetTableNmFromSql(sql)
        Using sqlConnection As New OdbcConnection(connString)
            Dim dAdapter As New OdbcDataAdapter
            dAdapter.SelectCommand = New OdbcCommand(sql, sqlConnection)

            Try
                Dim dSet As New DataSet
                sqlConnection.Open()
                dAdapter.Fill(dSet, tableNm)
                ' The last table in the DataSet is taken as the one just filled.
                Dim dtBl As DataTable = dSet.Tables(dSet.Tables.Count - 1)
                sqlConnection.Close()

                'ADD PROPERTIES TO TABLE
                Dim keyFld As String = "" : keyFld = DExtendedProps.GetKeyField(dAdapter)
                ' These extended properties travel with the DataTable; DeleteCommand(oBS) and
                ' UpdateCommand(oBS) read KeyField back to build their where clause.
                DExtendedProps.SetProperties(dtBl, eDataTableExtendedProperties.myAdapter, dAdapter)
                DExtendedProps.SetProperties(dtBl, eDataTableExtendedProperties.TableAlias, tableNm)
                DExtendedProps.SetProperties(dtBl, eDataTableExtendedProperties.mySql, sql)
                DExtendedProps.SetProperties(dtBl, eDataTableExtendedProperties.KeyField, keyFld)
                DExtendedProps.SetProperties(dtBl, eDataTableExtendedProperties.ConnString, connString)

                Return dtBl
            Catch ex As Exception
                If SystemData.Master.z_user Then MessageBox.Show(ex.Message, "oMySQL.openQuery()")
                ' Any failure returns Nothing instead of a table.
                Return Nothing
            End Try
        End Using
    End Function
    Public Shared Function openQuery(ByVal sql As String) As DataTable
        Return openQuery(sql, oMySQL.DataConnectionString)
    End Function
#End Region

    Public Shared Function Reader(ByVal sql As String, ByVal eConString As eConnString) As OdbcDataReader
        Reader = Reader(sql, oLIB.GetConnString(eConString))
    End Function
    ''' <summary>
    ''' CloseConnection ties the connection to the reader, so the caller must close the returned
    ''' reader, which then closes the connection too. On failure the connection is closed here and
    ''' Nothing is returned.
    ''' </summary>
    Public Shared Function Reader(ByVal sql As String, ByVal connString As String) As OdbcDataReader
        'QUERY data returns
        Dim rData As OdbcDataReader = Nothing

        Dim oReadConn As New OdbcConnection(connString)
        Dim oReadCmd As New OdbcCommand(sql, oReadConn)

        Try
            oReadConn.Open()
            rData = oReadCmd.ExecuteReader(CommandBehavior.CloseConnection)
        Catch ex As Exception
            oReadConn.Close()
            If SystemData.Master.z_user Then MessageBox.Show(ex.Message, "oMySQL.Reader()")
        End Try

        Return rData
    End Function


    Public Shared Function RecCountTotal(ByVal tblNm As String, ByVal eConString As eConnString) As Integer
        RecCountTotal = RecCountTotal(tblNm, oLIB.GetConnString(eConString))
    End Function
    ''' <summary>
    ''' Counts rows with COUNT(1) through Run.Scalar; any exception is swallowed and 0 returned, so
    ''' 0 does not tell an empty table from a failure.
    ''' </summary>
    Public Shared Function RecCountTotal(ByVal tblNm As String, ByVal conString As String) As Integer
        RecCountTotal = 0

        Try
            Dim sel_Sql As String = "SELECT COUNT(1) FROM " + tblNm + "; "
            RecCountTotal = oMySQL.Run.Scalar(sel_Sql, conString)
        Catch ex As Exception
        End Try
    End Function


    Public Shared Function GetDataTable(ByRef ds As DataSet, ByVal sql As String, ByVal eConString As eConnString) As DataTable
        Return GetDataTable(ds, sql, oLIB.GetConnString(eConString))
    End Function
    ''' <summary>
    ''' Fills the caller's DataSet rather than a new one, so earlier tables stay in ds; the newly
    ''' filled table is taken as the last one and gets the same extended properties as in openQuery.
    ''' Unlike openQuery, errors are always shown, and the Finally closes the connection on every
    ''' path, which is harmless when it is already closed.
    ''' </summary>
    Public Shared Function GetDataTable(ByRef ds As DataSet, ByVal sql As String, ByVal connString As String) As DataTable

        Dim tableNm As String = CommonAll.GetTableNmFromSql(sql)
        Dim sqlConnection As New OdbcConnection(connString)
        Dim dAdapter As New OdbcDataAdapter
        dAdapter.SelectCommand = New OdbcCommand(sql, sqlConnection)

        Try
            sqlConnection.Open()
            dAdapter.Fill(ds, tableNm)
            Dim dtBl As DataTable = ds.Tables(ds.Tables.Count - 1)
            sqlConnection.Close()

            'ADD PROPERTIES TO TABLE
            Dim keyFld As String = "" : keyFld = DExtendedProps.GetKeyField(dAdapter)
            DExtendedProps.SetProperties(dtBl, eDataTableExtendedProperties.myAdapter, dAdapter)
            DExtendedProps.SetProperties(dtBl, eDataTableExtendedProperties.TableAlias, tableNm)
            DExtendedProps.SetProperties(dtBl, eDataTableExtendedProperties.mySql, sql)
            DExtendedProps.SetProperties(dtBl, eDataTableExtendedProperties.KeyField, keyFld)
            DExtendedProps.SetProperties(dtBl, eDataTableExtendedProperties.ConnString, connString)

            Return dtBl
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return Nothing
        Finally
            sqlConnection.Close()
        End Try

    End Function

    ''' <summary>
    ''' Returns True when the connection is open afterwards, opening it only if its state is not
    ''' already Open.
    ''' </summary>
    Public Shared Function OpenThisConnection(ByRef oConn1 As OdbcConnection) As Boolean
        '//////////////////////////////////////////////////////////////////////////////////
        ' Procedure    : OpenThisConnection
        ' Description  : Opens a connection
        ' Parameters   : By Ref Odbc Connection
        '//////////////////////////////////////////////////////////////////////////////////
        OpenThisConnection = False

        Try
            If oConn1.State <> ConnectionState.Open Then
                oConn1.Open()
            End If
            OpenThisConnection = True
        Catch ex As Exception
            If SystemData.Master.z_user Then _
                  MsgBox(ex.Message + vbCr + "Cur State: " + _
                  oConn1.State.ToString, MsgBoxStyle.Critical, "1] oMySQL.OpenThisConnection - OdbcConnection")
            OpenThisConnection = False
        End Try
    End Function


    Public Shared Function CloseThisConnection(ByRef oConn1 As OdbcConnection) As Boolean
        '//////////////////////////////////////////////////////////////////////////////////
        ' Procedure    : CloseThisConnection
        ' Description  : closes a connection
        ' Parameters   : By Ref Odbc Connection
        '//////////////////////////////////////////////////////////////////////////////////
        CloseThisConnection = False

        Try
            ' ConnectionState converts to Boolean by being nonzero: Closed (0) is False and Open
            ' (1) is True, so Close runs for any state other than Closed.
            If oConn1.State Then oConn1.Close()
            CloseThisConnection = True
        Catch ex As Exception
            If SystemData.Master.z_user Then _
                  MsgBox(ex.Message, MsgBoxStyle.Critical, "1] oMySQL.CloseThisConnection - OdbcConnection")
            CloseThisConnection = False
        End Try

    End Function

    Public Shared Function IsTableExist(tblNm As String, ByVal eConString As eConnString) As Boolean
        Return IsTableExist(tblNm, oLIB.GetConnString(eConString))
    End Function
    ''' <summary>
    ''' Looks the name up in the ODBC Tables schema, where column 2 is TABLE_NAME and column 3 is
    ''' TABLE_TYPE. Views and system tables are skipped, and the match ignores case, so orders
    ''' matches ORDERS.
    ''' </summary>
    Public Shared Function IsTableExist(tblNm As String, ByVal conString As String) As Boolean
        IsTableExist = False
        Dim oSqlconn As OdbcConnection = Nothing
        Try
            Dim tblFound As Boolean = False
            oSqlconn = New OdbcConnection(conString)
            If OpenThisConnection(oSqlconn) Then
                Dim dt As New DataTable
                dt = oSqlconn.GetSchema("Tables")

                For Each Row As DataRow In dt.Rows
                    If Row(3) = "TABLE" Then  'Select table from this database  """base table""
                        ' Only tblNm is trimmed; the name from the schema is compared as stored.
                        If Row(2).ToString.ToUpper = tblNm.ToUpper.Trim Then
                            tblFound = True
                            Exit For
                        End If
                    End If
                Next
                oSqlconn.Close()

                IsTableExist = tblFound
            End If
        Catch ex As Exception
            IsTableExist = False
        Finally
            ' Dispose in Finally releases the connection on both the success and failure paths.
            If oSqlconn IsNot Nothing Then oSqlconn.Dispose()
        End Try
    End Function

    Public Shared Function IsDatabaseExist(ByVal eConString As eConnString) As Boolean
        IsDatabaseExist = IsDatabaseExist(oLIB.GetConnString(eConString))
    End Function
    ''' <summary>
    ''' Reports True only if a connection with this string opens, so a wrong password or an
    ''' unreachable server also reads as a missing database; failures are silent.
    ''' </summary>
    Public Shared Function IsDatabaseExist(ByVal conString As String) As Boolean
        IsDatabaseExist = False
        Try
            Dim oSqlconn As New OdbcConnection(conString)
            oSqlconn.Open()
            oSqlconn.Close()
            IsDatabaseExist = True
        Catch ex As Exception
            If SystemData.Master.z_user Then
            End If
        Finally
        End Try
    End Function

    Public Shared Function GetSchemaBs(ByVal schemaType As eSchemaTyp, ByVal eConString As eConnString) As BindingSource
        GetSchemaBs = GetSchemaBs(schemaType, oLIB.GetConnString(eConString))
    End Function
    ''' <summary>
    ''' Delegates with the database type fixed to MySQL.
    ''' </summary>
    Public Shared Function GetSchemaBs(ByVal schemaType As eSchemaTyp, ByVal conString As String) As BindingSource
        GetSchemaBs = CommonAll.GetSchemaBs(schemaType, conString, eDataBaseTyp.MySQL)
    End Function
End Class
End Namespace
