' Describes one system table: its database file name, password, table name and structure string,
' all fixed by the constructor. The connection string is not stored but rebuilt on each read from
' the current Master.SystemDatabaseType. An MDB database uses Master.SysPath with DbFileName and
' the stored password. SQL Server and MySQL ignore both and use the login database and credentials
' held in Master, and any other type yields an empty string.
Namespace HisabSys.SystemData
    Public Class tSysData
        Private DbFileName_v As String = ""
        Private DbPwd_v As String = ""
        Private TableName_v As String = ""
        Private TableStruct_v As String = ""

        ''' <summary>
        ''' Stores the four values as given, with no checks.
        ''' </summary>
        Public Sub New(ByVal dbNm As String, ByVal pwd As String, ByVal tableNm As String _
                       , ByVal tblStruct As String)
            DbFileName_v = dbNm
            DbPwd_v = pwd
            TableName_v = tableNm
            TableStruct_v = tblStruct
        End Sub

        Public ReadOnly Property DbFileName() As String
            Get
                Return DbFileName_v
            End Get
        End Property

        ''' <summary>
        ''' This value is not stored per instance. It is read from Master.SystemDatabaseType() on each
        ''' call, so it follows the current setting.
        ''' </summary>
        Public ReadOnly Property DatabaseType() As eDataBaseTyp
            Get
                Return Master.SystemDatabaseType()
            End Get
        End Property

        Friend ReadOnly Property Pwd() As String
            Get
                Return DbPwd_v
            End Get
        End Property

        ''' <summary>
        ''' The MDB path is plain concatenation, so SysPath must end in a separator; SysPath "data\"
        ''' with file "sys.mdb" gives "data\sys.mdb".
        ''' </summary>
        Friend ReadOnly Property ConnString() As String
            Get
                Dim [cStr] As String = ""

                Select Case Master.SystemDatabaseType()
                    Case eDataBaseTyp.MDB
                        [cStr] = HisabSys.DataMaster.oMDB.mkConnString(Master.SysPath & DbFileName, Pwd)
                    Case eDataBaseTyp.SQLServer, eDataBaseTyp.MySQL
                        [cStr] = HisabSys.DataMaster.oSQL.mkConnString(Master.LoginDatabase, Master.LoginNm, Master.LoginPwd)
                End Select

                Return [cStr]
            End Get
        End Property

        Public ReadOnly Property TableName() As String
            Get
                Return TableName_v
            End Get
        End Property
        ''' <summary>
        ''' TABLE stucture with Primary Keys. comma delimited
        ''' </summary>
        Public ReadOnly Property TableStruct() As String
            Get
                Return TableStruct_v
            End Get
        End Property
    End Class
End Namespace
