' Runs SQL Server queries and returns the results as DataTables. Each table is tagged with its
' adapter, table alias, source SQL and key field. The constructor passes the credentials to the
' DBDefination base. When asked, it also sets up BusinessData.Master with the same credentials,
' and IsInitiated needs both parts. OpenQuery uses the base ConnString, while runScalar and
' GetDataTable use a connection string from the caller. Both table-returning methods call
' GetKeyField after the fill, which reads the source schema through the same adapter.
Imports System.Data.SqlClient
Imports HisabSys.DataMaster
Namespace HisabSys.DataManager
Public Class SQL
    Inherits DBDefination
    Private ReadOnly IsInitOnce As Boolean = False
    Private IsAlsoBusiness_v As Boolean = False

    ''' <summary>
    ''' With bBusiness True, construction also sets up BusinessData.Master's server with the same
    ''' user, database and password. With the default False, the constructor does not call it.
    ''' </summary>
    Public Sub New(userId As String, dataBaseNm As String, pwd As String, Optional bBusiness As Boolean = False)
        MyBase.New(eDataBaseTyp.SQLServer, userId, dataBaseNm, pwd)
        IsAlsoBusiness_v = bBusiness
        'IsInitiatedOnce means it is attach but not assign any other value.
        If bBusiness Then BusinessData.Master.InitServer(SystemData.Master.z_code, eDataBaseTyp.SQLServer, userId, dataBaseNm, pwd)
        IsInitOnce = True
    End Sub

    Public ReadOnly Property IsAlsoBusiness() As Boolean
        Get
            Return IsAlsoBusiness_v
        End Get
    End Property

    Public ReadOnly Property IsInitiated() As Boolean
        Get
            ' True only when this object finished construction and BusinessData.Master reports
            ' itself initiated. With bBusiness False, the second part depends on setup done
            ' outside this constructor.
            Return IsInitOnce AndAlso BusinessData.Master.IsInitiated
        End Get
    End Property

    ''' <summary>
    ''' Fills a fresh DataSet, so Tables(0) holds the first result set of sql under the name from
    ''' GetTableNmFromSql. On any exception it returns Nothing, and shows the message only when
    ''' SystemData.Master.z_user is True.
    ''' </summary>
    Public Function OpenQuery(sql As String) As DataTable
        Dim tableName As String = GetTableNmFromSql(sql)
        Using oConn As New SqlConnection(ConnString)
            Dim sqlAdapter = New SqlDataAdapter()
            sqlAdapter.SelectCommand = New SqlCommand(sql, oConn)

            Try
                Dim dSetTemp As New DataSet()
                oConn.Open()
                sqlAdapter.Fill(dSetTemp, tableName)
                Dim dTemp As DataTable = dSetTemp.Tables(0)
                oConn.Close()
                Dim keyField As String = ""
                ' The connection is already closed here, but FillSchema opens a closed connection
                ' itself and closes it again, so the schema read still works.
                keyField = GetKeyField(sqlAdapter)
                ' The four values are stored under eDataTableExtendedProperties keys, so code
                ' holding only the table can read back its adapter, alias, SQL text and key field.
                SetDataTableExtendedProperties(dTemp, eDataTableExtendedProperties.myAdapter, sqlAdapter)
                SetDataTableExtendedProperties(dTemp, eDataTableExtendedProperties.TableAlias, tableName)
                SetDataTableExtendedProperties(dTemp, eDataTableExtendedProperties.mySql, sql)
                SetDataTableExtendedProperties(dTemp, eDataTableExtendedProperties.KeyField, keyField)
                Return dTemp
            Catch myexp As Exception
                If SystemData.Master.z_user Then MessageBox.Show(myexp.Message, "DBDefination.openQuery()")
            End Try
        End Using
        ' Reached only when the Try block threw, since a successful fill returns from inside it.
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the first column of the first row. It returns Nothing when OpenThisConnection
    ''' reports failure or the command throws. Errors are shown only when SystemData.Master.z_user
    ''' is True.
    ''' </summary>
    Public Function runScalar(sql As String, connString As String) As Object
        Dim myScalar As Object = Nothing
        Using oConn As New SqlConnection(connString)
            Dim myCmd = New SqlCommand(sql, oConn)
            Try
                If OpenThisConnection(oConn) Then
                    myScalar = myCmd.ExecuteScalar
                    oConn.Close()
                End If
            Catch err As Exception
                If SystemData.Master.z_user Then MessageBox.Show(err.Message, "SQL.ExecuteScalar()")
            Finally
            End Try
        End Using
        Return myScalar
    End Function

    ''' <summary>
    ''' Passes the connection ByRef on to oSQL.OpenThisConnection and returns its result unchanged.
    ''' </summary>
    Public Function OpenThisConnection(ByRef oConn1 As SqlConnection) As Boolean
        Return oSQL.OpenThisConnection(oConn1)
    End Function
    Public Function CloseThisConnection(ByRef oConn1 As SqlConnection) As Boolean
        Return oSQL.CloseThisConnection(oConn1)
    End Function

    Public Function CreateConnection(connString As String) As SqlConnection
        Return New SqlConnection(connString)
    End Function

    ''' <summary>
    ''' SchemaType.Source reads the column definitions, including key settings, from the data source
    ''' without loading rows. The empty table only carries the Columns.
    ''' </summary>
    Public Function GetAdapterColumnStruct(adapter As SqlDataAdapter) As DataColumnCollection
        Dim tbl As New DataTable
        adapter.FillSchema(tbl, SchemaType.Source)
        Return tbl.Columns
    End Function
    Public Function GetKeyField(ByVal adapter As SqlDataAdapter) As String
        Dim keyField = ""
        Dim columns As DataColumnCollection = GetAdapterColumnStruct(adapter)
        keyField = DExtendedProps.GetKeyField(columns)
        Return keyField
    End Function

    ''' <summary>
    ''' Unlike OpenQuery, this fills into the caller's DataSet and shows any failure message
    ''' unconditionally before returning Nothing. The last table in ds is taken as the filled one:
    ''' with two tables already present and a new name, Fill adds a third and index 2 is returned.
    ''' </summary>
    Public Function GetDataTable(ByRef ds As DataSet, sql As String, connString As String) As DataTable
        Dim strTableName As String = GetTableNmFromSql(sql)
        Dim oConn = New SqlConnection(connString)
        Dim da = New SqlDataAdapter()
        da.SelectCommand = New SqlCommand(sql, oConn)
        Try
            oConn.Open()

            da.Fill(ds, strTableName)
            Dim dTemp As DataTable = ds.Tables(ds.Tables.Count - 1)
            oConn.Close()
            Dim keyField = ""
            keyField = GetKeyField(da)

            SetDataTableExtendedProperties(dTemp, eDataTableExtendedProperties.myAdapter, da)
            SetDataTableExtendedProperties(dTemp, eDataTableExtendedProperties.TableAlias, strTableName)
            SetDataTableExtendedProperties(dTemp, eDataTableExtendedProperties.mySql, sql)
            SetDataTableExtendedProperties(dTemp, eDataTableExtendedProperties.KeyField, keyField)
            Return dTemp
        Catch myException As System.Exception
            oConn.Close()
            MessageBox.Show(myException.Message)
            Return Nothing
        End Try
    End Function
End Class
End Namespace
