' Holds, as shared state, which business database the program uses: its type (MDB, SQL Server or
' MySQL), its path or user id, its file or catalog name and its password. It rebuilds a
' DBDefination whenever these change. Init sets up a file database and InitServer a server one.
' SetDataPath takes effect only after one of them has run. Each of these goes through the
' Data(...) property, which writes the fields again and replaces the stored definition.
' MkBackupInfo takes a snapshot of the settings under a fresh tag, and Reset needs that tag to
' restore them. The read-only properties derive paths, catalog kind, connection strings and
' status-bar text from the same fields.
Imports System.ComponentModel
Imports System.IO
Imports HisabSys.BusinessData

Namespace HisabSys.BusinessData
''' <summary>BUSINESS DATA CATALOG INFO</summary>
Public Class Master
  ''' <summary>Placed here to track the latest backup</summary>
  Private Shared BakInfo As sDataDescriptor
  ''' <summary>Account database name, for Server</summary>
  Friend Const DEFAULT_CATALOG As String = "hisab"

#Region "Property Declarations"
  ''' <summary>To verify that reset is valid or not</summary>
  Private Shared BackupTag_v As String = "na"
  ''' <summary>
  ''' Set by Init or InitServer and never cleared here. It gates SetDataPath, Reset, ConnString,
  ''' ConnStringCatalog and the file lookup in GetDataPath.
  ''' </summary>
  Private Shared IsInitOnce As Boolean = False
  ''' <summary>MDB for Desktop/ SQL by default</summary>
  Private Shared DataBaseType_v As eDataBaseTyp = eDataBaseTyp.MDB

  ''' <summary>From Master.RootDataPath for MDB / User-id for SQL</summary>
  Private Shared DataPath_v As String = SystemData.Master.RootDataPath
  Private Shared DataFile_v As String = "HisabMain.mdb"
  ''' <summary>
  ''' Written only on the first initialisation: InitServer stores its catalog name, while Init
  ''' blanks it. Later calls to either leave it unchanged.
  ''' </summary>
  Private Shared DataCatalog_v As String = ""
  ''' <summary>Default data file password</summary>
  Private Shared DataFilePwd_v As String = "<DATA_FILE_PASSWORD>"
  ''' <summary>
  ''' The current definition, replaced on every Init, InitServer, SetDataPath and Reset through the
  ''' Data(...) property.
  ''' </summary>
  Private Shared Data_v As DBDefination
#End Region

  ''' <summary>This should be called only once before dbentry #Fixed 300513</summary>
  <Description("DataBase type, DataBase name, Password")>
  Public Shared Sub Init(ByVal security As String, ByVal dataBaseTyp As eDataBaseTyp, ByVal dataFileNm As String, ByVal dataFilePwd As String)
    ' A caller without the matching security code gets no change and no message.
    If security = SystemData.Master.z_code Then
      DataBaseType_v = dataBaseTyp
      DataPath_v = ""
      DataFile_v = dataFileNm
      DataFilePwd_v = dataFilePwd
      If Not IsInitOnce Then DataCatalog_v = ""
      IsInitOnce = True
      ' UserId is read after the fields above are set. For MDB it is empty. For a server it
      ' resolves through GetDataPath to the just-cleared DataPath_v. So the path passed on is
      ' empty in both cases, and SetDataPath must supply the real one afterwards.
      Data_v = Data(dataBaseTyp, UserId, dataFileNm, dataFilePwd)
      If HisabSys.SystemData.HisabStatusBar.LabelDbfDesc IsNot Nothing Then
        HisabSys.SystemData.HisabStatusBar.LabelDbfDesc.Text = DataBaseDesc
      End If
      ' These are developer warnings only; the new settings have already been applied before any
      ' message appears.
      If SystemData.Master.IsServerUsr Then
        If DataBaseType = eDataBaseTyp.MDB Then
          If Not SystemData.Master.IsRunFromAppFolder Then MessageBox.Show("Your BusinessData is MDB" & vbNewLine & "Yet, you set your SysFile at SERVER.", "WARNING FOR DEVELOPER !")
        End If
      End If
      ' Cross-checks the business database type against the system database type. A mismatch only
      ' shows a message and changes nothing.
      Select Case DataBaseType
        Case eDataBaseTyp.MDB : If SystemData.Master.SystemDatabaseType <> eDataBaseTyp.MDB Then MessageBox.Show("Your BusinessData is MDB" & vbNewLine & "Yet, you set your SysFile at SERVER.", "WARNING FOR DEVELOPER !")
        Case eDataBaseTyp.SQLServer : If SystemData.Master.SystemDatabaseType = eDataBaseTyp.MySQL Then MessageBox.Show("Your BusinessData is SQL Server" & vbNewLine & "Yet, you set your SysFile at server of MySQL.", "WARNING FOR DEVELOPER !")
        Case eDataBaseTyp.MySQL : If SystemData.Master.SystemDatabaseType = eDataBaseTyp.SQLServer Then MessageBox.Show("Your BusinessData is SQL Server" & vbNewLine & "Yet, you set your SysFile at SQL Server.", "WARNING FOR DEVELOPER !")
      End Select
    End If
  End Sub
  Public Shared Sub SetDataPath(ByVal security As String, ByVal dataPath As String)
    If security = SystemData.Master.z_code Then
      ' Before any Init or InitServer the path is not stored at all. Only a developer user sees
      ' the message, yet the status bar is still refreshed below.
      If IsInitiated Then
        DataPath_v = dataPath
        ' Passes the resolved Master.DataPath, so Data(...) writes the resolved value back into
        ' DataPath_v. For example, with DataPath_v "co01" and the MDB found under RootDataPath &
        ' "co01", DataPath_v becomes that full folder.
        Data_v = Data(DataBaseType, Master.DataPath, DataFile, DataFilePwd)
      Else
        If SystemData.Master.z_user Then MessageBox.Show("You are using: HisabSys.BusinessData.Master.SetDataPath()" & vbNewLine & vbNewLine & "From the same location use fitst: Init()")
      End If
      If HisabSys.SystemData.HisabStatusBar.LabelDbfDesc IsNot Nothing Then
        HisabSys.SystemData.HisabStatusBar.LabelDbfDesc.Text = DataBaseDesc
      End If
    End If
  End Sub

  ''' <summary>
  ''' For Server based business companies to connect server with server level DB name
  ''' </summary>
  ''' <param name="security">To Check whether method call is correct...</param>
  ''' <param name="dataBaseTyp">Data base type, MySQL, SQLServer etc.</param>
  ''' <param name="userName">User Name or SERVER Name</param>
  ''' <param name="catalogName">The DB name on that server</param>
  ''' <param name="userPwd">The Password to connect the DB</param>
  <Description("DataBase type, DataPath or UserId, DataBase name, Password")>
  Friend Shared Sub InitServer(ByVal security As String, ByVal dataBaseTyp As eDataBaseTyp, ByVal userName As String, ByVal catalogName As String, ByVal userPwd As String)
    ' For servers the path slot holds the user or server name and the file slot holds the catalog.
    ' This is why DataPath and DataFile mean different things per type.
    If security = SystemData.Master.z_code Then
      DataBaseType_v = dataBaseTyp
      DataPath_v = userName
      DataFile_v = catalogName
      DataFilePwd_v = userPwd
      ' Only the first initialisation records the catalog, which CatalogType and ConnStringCatalog
      ' later compare and use.
      If Not IsInitOnce Then DataCatalog_v = DataFile_v
      IsInitOnce = True
      Data_v = Data(dataBaseTyp, DataPath, catalogName, userPwd)
      If HisabSys.SystemData.HisabStatusBar.LabelDbfDesc IsNot Nothing Then HisabSys.SystemData.HisabStatusBar.LabelDbfDesc.Text = DataBaseDesc
    End If
  End Sub
#Region "Backup and Restore Declaration"
  ''' <summary>Data Base info to which we can claim, for backup and reset...</summary>
  Public Shared Function MkBackupInfo() As String
    ' There is a single shared snapshot. A second call overwrites it and issues a new tag, so any
    ' earlier tag no longer matches in Reset.
    With BakInfo
      .DataBaseTyp = DataBaseType_v
      .DataPath = DataPath_v
      .DataFileNm = DataFile_v
      .DataFilePwd = DataFilePwd_v
    End With
    BackupTag_v = Guid.NewGuid.ToString()
    Return BackupTag_v
  End Function
  Public Shared ReadOnly Property BackupTag() As String
    Get
      Return BackupTag_v
    End Get
  End Property
  ''' <summary>Reset all of Business data environment</summary>
  <Description("Reset all of Business data environment.")>
  Public Shared Sub Reset(bakUpTag As String)
    ' The tag is not cleared after use, so the same snapshot can be restored more than once. When
    ' nothing has been initialised, a matching tag does nothing.
    If bakUpTag = BackupTag Then
      If IsInitOnce Then
        With BakInfo
          DataBaseType_v = .DataBaseTyp
          DataPath_v = .DataPath
          DataFile_v = .DataFileNm
          DataFilePwd_v = .DataFilePwd
          ' The restored path is re-resolved through DataPath before being stored again by
          ' Data(...).
          Data_v = Data(DataBaseType, DataPath, DataFile, DataFilePwd)
          If HisabSys.SystemData.HisabStatusBar.LabelDbfDesc IsNot Nothing Then HisabSys.SystemData.HisabStatusBar.LabelDbfDesc.Text = DataBaseDesc
        End With
      End If
    Else
      MessageBox.Show("You are using: Reset()" & vbNewLine & vbNewLine & "Please use fitst: MkBackup()")
    End If
  End Sub
#End Region

  Public Shared ReadOnly Property IsInitiated As Boolean
    Get
      Return IsInitOnce
    End Get
  End Property
  Public Shared ReadOnly Property DataBaseType() As eDataBaseTyp
    Get
      Return DataBaseType_v
    End Get
  End Property
  ''' <summary>MDB/SQL</summary>
  Public Shared ReadOnly Property DataBaseDesc() As String
    Get
      ' An unrecognised type yields an empty description.
      Dim dbTyp As String = ""
      Select Case DataBaseType
        Case eDataBaseTyp.MDB : dbTyp = "MDB"
        Case eDataBaseTyp.SQLServer : dbTyp = "SQL"
        Case eDataBaseTyp.MySQL : dbTyp = "MySQL"
      End Select
      Return dbTyp
    End Get
  End Property
  ''' <summary>
  ''' Resolves the folder of an MDB file. First it tries DataPath_v as given, then RootDataPath with
  ''' DataPath_v appended, each checked by whether DataFile exists there. If neither holds the file
  ''' it falls back to RootDataPath. Servers and uninitialised state return DataPath_v unchanged.
  ''' </summary>
  Private Shared Function GetDataPath() As String
    GetDataPath = SystemData.Master.RootDataPath
    If IsInitiated Then
      If DataBaseType = eDataBaseTyp.MDB Then
        If File.Exists(oLIB.AddBs(DataPath_v) & DataFile) Then
          GetDataPath = oLIB.AddBs(DataPath_v)
          '' ## File found, then just return dataPath_v
        ElseIf File.Exists(oLIB.AddBs(SystemData.Master.RootDataPath & DataPath_v) & DataFile) Then
          '' ## But if not found just try path: RootDataPath & DataPath_v
          GetDataPath = oLIB.AddBs(SystemData.Master.RootDataPath & DataPath_v)
        End If
        '' ELSE => GetDataPath() = RootDataPath [As Default]
      Else
        GetDataPath = DataPath_v
      End If
    Else
      GetDataPath = DataPath_v
    End If
  End Function
  ''' <summary>d:\hisab-prj\accounts for MDB | User-id for SQL (System Data - this is where LOG & SQLDUMP folder exist)</summary>
  <Description("DataPath or UserId")>
  Public Shared ReadOnly Property DataPath() As String
    Get
      Return GetDataPath()
    End Get
  End Property
  ''' <summary>UserId for SQL/blank for MDB</summary>
  Friend Shared ReadOnly Property UserId() As String
    Get
      ' The internal overload returns the user id unmasked; the public one below masks it unless
      ' given the security code.
      If DataBaseType = eDataBaseTyp.MDB Then
        Return ""
      Else : Return DataPath
      End If
    End Get
  End Property
  Public Shared ReadOnly Property UserId(Optional Security As String = "") As String
    Get
      If Security = SystemData.Master.z_code Then
        If DataBaseType = eDataBaseTyp.MDB Then
          Return ""
        Else : Return DataPath
        End If
      Else
        Return "**********"
      End If
    End Get
  End Property
  ''' <summary>HisabMain.mdb</summary>
  Public Shared ReadOnly Property DataFile() As String
    Get
      ' The getter has a side effect: an MDB name without an extension gets "mdb" forced onto it
      ' and stored. For example, "HisabMain" is saved back as the name with that extension.
      If DataBaseType = eDataBaseTyp.MDB Then
        If oLIB.Files.JustExt(DataFile_v, False).ToString.Length <= 0 Then
          DataFile_v = oLIB.Files.ForceExt(DataFile_v, "mdb")
        End If
      End If
      Return DataFile_v
    End Get
  End Property
  ''' <summary>Mostly 'hisab' for all of Server application</summary>
  Public Shared ReadOnly Property DataCatalog() As String
    Get
      ' Reading this for an MDB permanently blanks the stored catalog. A later InitServer does not
      ' restore it unless it is the first initialisation.
      If DataBaseType = eDataBaseTyp.MDB Then DataCatalog_v = ""
      Return DataCatalog_v
    End Get
  End Property
  ''' <summary>Given after parameters are initialized through Init() & other routines</summary>
  Public Shared ReadOnly Property CatalogType() As eCatalogType
    Get
      ' SQL Server is classified by comparing the catalog, trimmed and lower-cased, with
      ' DEFAULT_CATALOG. So "HISAB " gives HisabServer, "acme" gives NonHisabServer and an empty
      ' catalog gives InvalidServer.
      If DataBaseType = eDataBaseTyp.MDB Then
        Return eCatalogType.NonSerever
      ElseIf DataBaseType = eDataBaseTyp.MySQL Then
        Return eCatalogType.MySqlServer
      ElseIf DataBaseType = eDataBaseTyp.SQLServer Then
        If ModuleSystem.IsEmpty(DataCatalog) Then
          Return eCatalogType.InvalidServer
        Else
          If DataCatalog.Trim.ToLower.Equals(DEFAULT_CATALOG.Trim.ToLower) Then
            Return eCatalogType.HisabServer
          Else
            Return eCatalogType.NonHisabServer
          End If
        End If
      End If
      ' Reached only for a type not handled above; Nothing here is the enum's zero value.
      Return Nothing
    End Get
  End Property
  Public Shared ReadOnly Property IsNonHisab As Boolean
    Get
      Return CatalogType = eCatalogType.NonHisabServer
    End Get
  End Property
  ''' <summary>Gives server type</summary>
  Public Shared ReadOnly Property IsServer As Boolean
    Get
      Select Case DataBaseType
        Case eDataBaseTyp.SQLServer, eDataBaseTyp.MySQL
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>Used during BackupEntireServer() command and "Connect with Company" of SQL DB</summary>
  Friend Shared ReadOnly Property ConnStringCatalog() As String
    Get
      ' Only SQL Server after initialisation gets a catalog connection string; every other case
      ' gets an empty string.
      If DataBaseType = eDataBaseTyp.SQLServer Then
        If Not IsInitiated Then Return ""
        Return DataMaster.oSQL.mkConnString(DataCatalog.ToString, UserId.ToString, DataFilePwd.ToString)
      End If
      Return ""
    End Get
  End Property
  Friend Shared ReadOnly Property UserPwd() As String
    Get
      ' For servers this returns a fixed value, whatever password was configured.
      If DataBaseType = eDataBaseTyp.MDB Then Return ""
      Return "<SERVER_PASSWORD>"
    End Get
  End Property
  Friend Shared ReadOnly Property DataFilePwd() As String
    Get
      Return DataFilePwd_v
    End Get
  End Property
  Public Shared ReadOnly Property DataFilePwd(ByVal Security As String) As String
    Get
      If Security = SystemData.Master.z_code Then
        Return DataFilePwd_v
      Else : Return "**********"
      End If
    End Get
  End Property

  Friend Shared ReadOnly Property ConnString() As String
    Get
      ' Before initialisation there is no definition to read, so callers get an empty string.
      If IsInitOnce Then
        Return Data_v.ConnString
      Else : Return ""
      End If
    End Get
  End Property

  ''' <summary>Local | INET of sever </summary>
  Public Shared ReadOnly Property DataServer() As String
    Get
      ' MDB reports its resolved folder. SQL Server reports the configured TCP address or, if that
      ' is empty, the loopback address on port 1433. MySQL always reports localhost.
      Dim server_name As String = "(local)"
      Select Case DataBaseType
        Case eDataBaseTyp.MDB
          server_name = DataPath
        Case eDataBaseTyp.SQLServer
          If SystemData.Master.TcpIpAddress.Length > 0 Then
            server_name = SystemData.Master.TcpIpAddress
          Else : server_name = "127.0.0.1,1433"
          End If
        Case eDataBaseTyp.MySQL
          server_name = "localhost"
      End Select
      Return server_name
    End Get
  End Property
#Region "Table/Column Definations"
  ''' <summary>
  ''' Although a property, this getter changes state: it overwrites all four settings and creates a
  ''' new definition. Every settings change in this class is routed through it so the definition
  ''' never lags behind the fields.
  ''' </summary>
  Protected Shared ReadOnly Property Data(ByVal dataBaseTyp As eDataBaseTyp, ByVal dataPath As String, ByVal dataFileNm As String, ByVal dataFilePwd As String) As DBDefination
    Get
      DataBaseType_v = dataBaseTyp
      DataPath_v = dataPath
      DataFile_v = dataFileNm
      DataFilePwd_v = dataFilePwd
      Data_v = New DBDefination(dataBaseTyp, dataPath, dataFileNm, dataFilePwd)
      Return Data_v
    End Get
  End Property
  Friend Shared ReadOnly Property Data() As DBDefination
    Get
      Return Data_v
    End Get
  End Property
#End Region
  ''' <summary>
  ''' Builds a connection string for another company code. For MDB the company's folder under the
  ''' server root holds the same data file name. For servers the database name is looked up by code,
  ''' and an unknown code yields "". The configured path is used as the server user id.
  ''' </summary>
  Friend Shared Function MkConnString(ByVal CoCode As String) As String
    Select Case Master.DataBaseType
      Case eDataBaseTyp.MDB
        Dim ADFILE As String = oLIB.AddBs(SystemData.Master.MyServer) & oLIB.AddBs(SystemData.Master.FolderRootData) & oLIB.AddBs(CoCode) & DataFile
        If ADFILE.Length > 0 Then
          Return "Provider=Microsoft.ACE.OLEDB.12.0;Data Source = " & ADFILE & "; ;Persist Security Info=False;Jet OLEDB:Database Password = " & DataFilePwd() & ";"
        Else
          Return ""
        End If
      Case eDataBaseTyp.SQLServer
        Dim ADFILE As String = ""
        ADFILE = SystemData.Company.Server.GetDatabaseNameByCode(CoCode)
        If ADFILE.Length > 0 Then
          Return "Data Source=(local);Initial Catalog = " & ADFILE & " ;Integrated Security=SSPI;Persist Security Info=False;User ID = " & DataPath & ";password = " & DataFilePwd() & ";"
        Else
          Return ""
        End If
      Case eDataBaseTyp.MySQL
        Dim ADFILE As String = ""
        ADFILE = SystemData.Company.Server.GetDatabaseNameByCode(CoCode)
        If ADFILE.Length > 0 Then
          Return "Driver={MySQL ODBC 5.2w Driver};Server=localhost;Database=" & ADFILE & ";User=" & DataPath & ";Password=" & DataFilePwd() & ";Option=3;"
        Else
          Return ""
        End If
      Case Else : Return ""
    End Select
  End Function

End Class
End Namespace
