' Holds process-wide static settings: a security string that gates some setters, culture and theme
' choices, a working date clamped to the open company's period, folder locations, descriptors for
' the user and company tables, and the main form's load and close hooks. Most folder paths are
' built on MyServer, which repeats its file-existence checks on every read, so RootDataPath,
' SysPath, PicturePath, ReportsPath and the tcpip file all follow whatever folder it chooses at
' that moment. The tSysData descriptors are rebuilt by the Init and Ready methods, or created on
' first read from the current fields. Members that take a security argument act on their guarded
' fields only when it equals z_code. SetMainForm must be called for the load and closing handlers
' to run.
Option Explicit On
Option Infer Off
Namespace HisabSys.SystemData

    Public Class Master
        ''' <summary>
        ''' Reads UserTable_v, which starts as "usr" and which ReadyUserData can replace with
        ''' DataServer.UserTable.
        ''' </summary>
        Private Shared ReadOnly Property UserTableName() As String
            Get
                Return UserTable_v
            End Get
        End Property
        Private Shared ReadOnly Property CompanyTableName() As String
            Get
                Return CompanyTable_v
            End Get
        End Property
        ''' <summary>
        ''' Passes the call straight to Authentication.Master.GetPermitDt without changing the
        ''' result.
        ''' </summary>
        Public Shared Function GetPermitDt() As String
            Return HisabSys.Authentication.Master.GetPermitDt()
        End Function
        ''' <summary>
        ''' Counts every running process with the same name as this one, including this one. A lone
        ''' instance gives 1. A copy started from an executable with a different file name is not
        ''' counted.
        ''' </summary>
        Public Shared ReadOnly Property MyInstanceCount() As Integer
            Get
                Return Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length
            End Get
        End Property
        ''' <summary>
        ''' The current process is always in the count, so this is True only when no other process
        ''' shares its name.
        ''' </summary>
        Public Shared ReadOnly Property IsItSingleInstance() As Boolean
            Get
                Return MyInstanceCount <= 1
            End Get
        End Property

#Region "ApplicationLevel2+IsDevelopingMode"
        Friend Shared ReadOnly Property FrameworkName As String
            Get
                Return "HisabSys.dll"
            End Get
        End Property
        Friend Shared ReadOnly Property ApplicationLevel2() As String
            Get
                Return ApplicationLevel2_v
            End Get
        End Property
        Private Shared ApplicationLevel2_v As String = ""
        ''' <summary>
        ''' Runs the value through oLIB.Files.ForceExt with "dll" before storing it, and
        ''' ApplicationLevel2 reads it back. Until this is set, the stored value stays an empty
        ''' string.
        ''' </summary>
        Public Shared WriteOnly Property ApplicationLevelTwo() As String
            Set(ByVal value As String)
                value = oLIB.Files.ForceExt(value, "dll")
                ApplicationLevel2_v = value
            End Set
        End Property
        Public Shared ReadOnly Property IsDelopingMode() As Boolean
            Get
                Return oLIB.IsDelopingMode
            End Get
        End Property
        ''' <summary>
        ''' Checks for a file at a fixed path on every read, so creating or deleting that file
        ''' changes the result of ZUser and SpZDevLoc while the program is running.
        ''' </summary>
        Public Shared ReadOnly Property z_user() As Boolean
            Get
                Return System.IO.File.Exists("G:\A_SUPER_USER\su.txt")
            End Get
        End Property
        Friend Shared ReadOnly Property z_code() As String
            Get
                Return "<security-code>"
            End Get
        End Property
        ''' <summary>
        ''' Looks for msg.txt directly in HisabHome, the parent of the executable's folder, and
        ''' checks again on each read.
        ''' </summary>
        Public Shared ReadOnly Property z_Msg() As Boolean
            Get
                Dim cFile As String = "msg.txt"
                Return System.IO.File.Exists(HisabHome & cFile)
            End Get
        End Property
        ''' <summary>
        ''' Matches proNm against four names without regard to case, so "Z_CODE" and "z_code" select
        ''' the same value. Unknown names return "Not ZUser". When z_user is False, every name
        ''' returns "Invalid ZUser".
        ''' </summary>
        Public Shared Function ZUser(ByVal proNm As String) As String
            If z_user() Then
                If (proNm.ToLower = "z_code".ToLower) Then
                    Return z_code()
                ElseIf (proNm.ToLower = "z_PowerCode".ToLower) Then
                    Return z_PowerCode()
                ElseIf (proNm.ToLower = "cKeyValue".ToLower) Then
                    Return HisabSys.Authentication.Master.cKeyValue
                ElseIf (proNm.ToLower = "Permit_Dt".ToLower) Then
                    Return HisabSys.Authentication.Master.Permit_Dt
                Else
                    Return "Not ZUser"
                End If
            Else
                Return "Invalid ZUser"
            End If
        End Function
        ''' <summary>
        ''' A code set through SetPowerUsrCode takes precedence. Otherwise this returns the first
        ''' eight characters of cKeyValue, trimmed. Substring(0, 8) throws
        ''' ArgumentOutOfRangeException if cKeyValue is shorter than eight characters.
        ''' </summary>
        Friend Shared ReadOnly Property z_PowerCode() As String
            Get
                If m_ZPowerCode.Length > 0 Then
                    Return m_ZPowerCode
                Else
                    Return HisabSys.Authentication.Master.cKeyValue.Substring(0, 8).Trim
                End If
            End Get
        End Property
        ''' <summary>
        ''' Setting an empty string makes z_PowerCode fall back to the first eight characters of
        ''' cKeyValue again.
        ''' </summary>
        Friend Shared Sub SetPowerUsrCode(ByVal pwrUsrCode As String)
            m_ZPowerCode = pwrUsrCode
        End Sub
        Private Shared m_ZPowerCode As String = ""
        <System.ComponentModel.Description("This is for supreme Developer who want to change forcefully the Data Location with full path.")> _
        Public Shared Sub SpZDevLoc(ByVal DevMediaLOC As String)
            If Not z_user() Then Exit Sub
            DevMediaLOC_v = DevMediaLOC
            bIsSpZDevLoc = True
        End Sub
        Private Shared bIsSpZDevLoc As Boolean = False
        Friend Shared ReadOnly Property IsSpZDevLoc() As Boolean
            Get
                Return bIsSpZDevLoc
            End Get
        End Property
        ''' <summary>
        ''' Checks a fixed folder on every read, with no caching.
        ''' </summary>
        Public Shared ReadOnly Property ZTemp() As Boolean
            Get
                Return System.IO.Directory.Exists("D:\ZTemp")
            End Get
        End Property

        ''' <summary>
        ''' These defaults name the server database and login. InitSysDatabaseType, InitSysFile and
        ''' the Ready methods use LoginDatabase as the database name in server mode, and
        ''' chkUserTablePresentAtServer builds its connection string from all three.
        ''' </summary>
        Private Shared LoginDatabase_v As String = "master"
        Private Shared LoginNm_v As String = "admin"
        Private Shared LoginPwd_v As String = "<sql-login-password>"
        Public Shared ReadOnly Property LoginDatabase() As String
            Get
                Return LoginDatabase_v
            End Get
        End Property
        Public Shared ReadOnly Property LoginNm() As String
            Get
                Return LoginNm_v
            End Get
        End Property
        Friend Shared ReadOnly Property LoginPwd() As String
            Get
                Return LoginPwd_v
            End Get
        End Property
        ''' <summary>
        ''' Returns the real password only when security matches z_code. Otherwise it returns ten
        ''' asterisks when a password is stored, or an empty string when none is, so callers can
        ''' show that a password exists without revealing it.
        ''' </summary>
        Public Shared ReadOnly Property LoginPwd(ByVal security As String) As String
            Get
                If (security = z_code()) Then
                    Return LoginPwd_v
                Else
                    If LoginPwd_v.ToString.Length > 0 Then
                        Return oLIB.Strings.Replicate("*", 10)
                    Else
                        Return ""
                    End If
                End If
            End Get
        End Property
#End Region

#Region "CultureInfo and Theme"
        ''' <summary>
        ''' Both fields start as Nothing and are filled on first read from the calling thread's
        ''' culture.
        ''' </summary>
        Private Shared SystemCulture_v As Globalization.CultureInfo
        Private Shared Culture_v As Globalization.CultureInfo
        ''' <summary>
        ''' The first read takes a snapshot of the current thread's culture. Later changes to the
        ''' thread culture are not reflected here unless SetCulture takes a new snapshot.
        ''' </summary>
        Public Shared ReadOnly Property SystemCulture() As Globalization.CultureInfo
            Get
                If (SystemCulture_v Is Nothing) Then
                    SystemCulture_v = System.Threading.Thread.CurrentThread.CurrentCulture
                End If
                Return SystemCulture_v
            End Get
        End Property
        Public Shared ReadOnly Property CurrentCulture() As Globalization.CultureInfo
            Get
                If (Culture_v Is Nothing) Then
                    Culture_v = System.Threading.Thread.CurrentThread.CurrentCulture
                End If
                Return Culture_v
            End Get
        End Property
        ''' <summary>
        ''' Captures the thread's culture as SystemCulture before storing the new one, so the
        ''' original culture remains available. This method only records the cultures and sets the
        ''' flag; it does not change the thread's culture.
        ''' </summary>
        Public Shared Sub SetCulture(ByVal culture As System.Globalization.CultureInfo)
            SystemCulture_v = System.Threading.Thread.CurrentThread.CurrentCulture
            Culture_v = culture
            IsSetCulture = True
        End Sub
        ''' <summary>
        ''' True once SetCulture has run at least once; nothing shown here sets it back to False.
        ''' </summary>
        Friend Shared IsSetCulture As Boolean = False

        Private Shared SkinType_v As eSkin = eSkin.Default
        ''' <summary>
        ''' The getter ignores security. The setter silently drops the value when security does not
        ''' match z_code.
        ''' </summary>
        Public Shared Property SkinType(ByVal security As String) As eSkin
            Get
                Return SkinType_v
            End Get
            Set(ByVal value As eSkin)
                If security = z_code() Then
                    SkinType_v = value
                End If
            End Set
        End Property
        Public Shared ReadOnly Property SkinType() As eSkin
            Get
                Return SkinType_v
            End Get
        End Property


        Private Shared Theme_v As eTheme = eTheme.Default
        <System.ComponentModel.DefaultValue(GetType(eTheme), "Default")> _
        Public Shared Property Theme() As eTheme
            Get
                Return Theme_v
            End Get
            Set(ByVal value As eTheme)
                If (value = eTheme.System) Then
                    value = eTheme.Default
                End If
                Theme_v = value
            End Set
        End Property
#End Region

#Region "Default_dt...ChgStartDt... Val(...)"
        ''' <summary>
        ''' Clamps a date into the open company's opening-to-closing range and always returns the
        ''' date part only. Date.MinValue means no date and is replaced by today. With no company
        ''' open, MinValue becomes Now and any other date passes through without clamping. For
        ''' example, with OpeningDt on day 10 and ClosingDt on day 20 of a month, day 25 gives day
        ''' 20, day 5 gives day 10, and day 15 is unchanged.
        ''' </summary>
        Public Shared Function chkDefault_dt(ByVal dt As Date) As Date
            Dim dtRetVal As Date = Date.MinValue
            If dt = Date.MinValue Then
                If Company.Master.EmptyCo Then
                    dtRetVal = Now
                Else
                    dt = Now.Date
                    If dt.Date < Company.Master.Info.OpeningDt.Date Then
                        dtRetVal = Company.Master.Info.OpeningDt.Date
                    ElseIf dt.Date > Company.Master.Info.ClosingDt.Date Then
                        dtRetVal = Company.Master.Info.ClosingDt.Date
                    Else
                        dtRetVal = dt.Date
                    End If
                End If
            Else
                If Company.Master.EmptyCo Then
                    dtRetVal = dt
                Else
                    If dt.Date < Company.Master.Info.OpeningDt.Date Then
                        dtRetVal = Company.Master.Info.OpeningDt.Date
                    ElseIf dt.Date > Company.Master.Info.ClosingDt.Date Then
                        dtRetVal = Company.Master.Info.ClosingDt.Date
                    Else
                        dtRetVal = dt.Date
                    End If
                End If
            End If
            Return dtRetVal.Date
        End Function
        ''' <summary>
        ''' Starts as MinValue, so the first read of Default_dt gives today, clamped to the company
        ''' period.
        ''' </summary>
        Private Shared Default_dt_v As Date = Date.MinValue
        ''' <summary>
        ''' The getter clamps the stored date again on every read, so a change of company or period
        ''' dates moves the default date into the new range without any setter call. Both the getter
        ''' and the setter then pass the result through oLIB.Dates.Convert.TTOD.
        ''' </summary>
        Public Shared Property Default_dt() As Date
            Get
                Default_dt_v = chkDefault_dt(Default_dt_v)
                Default_dt_v = oLIB.Dates.Convert.TTOD(Default_dt_v)
                Return Default_dt_v
            End Get
            Set(value As Date)
                Default_dt_v = chkDefault_dt(value)
                Default_dt_v = oLIB.Dates.Convert.TTOD(Default_dt_v)
            End Set
        End Property
        Private Shared CenturyOn_v As Boolean = False
        <System.ComponentModel.DefaultValue(False)> _
        Public Shared Property CenturyOn() As Boolean
            Get
                Return CenturyOn_v
            End Get
            Set(value As Boolean)
                If CenturyOn_v = value Then Exit Property
                CenturyOn_v = value
                HisabStatusBar.DefaDtREFRESH()
            End Set
        End Property
#End Region

#Region "Path-Folder"
        ''' <summary>
        ''' Builds the executable's folder from Application.ExecutablePath using the
        ''' oLIB.Files.JustPath and oLIB.AddBs helpers.
        ''' </summary>
        Public Shared ReadOnly Property CurDir() As String
            Get
                Return oLIB.AddBs(oLIB.Files.JustPath(Application.ExecutablePath).ToString)
            End Get
        End Property
        ''' <summary>
        ''' Uses Directory.GetParent on CurDir, so HisabHome is one level above the executable's
        ''' folder as GetParent reports it.
        ''' </summary>
        Public Shared ReadOnly Property HisabHome() As String
            Get
                Return oLIB.AddBs(System.IO.Directory.GetParent(CurDir).ToString)
            End Get
        End Property
        ''' <summary>
        ''' Follows MyServer's current choice, so it can change whenever the database files MyServer
        ''' probes for appear or move. ProductName appends " [LAN]" when this is True.
        ''' </summary>
        Public Shared ReadOnly Property IsInLan() As Boolean
            Get
                Return oLIB.Files.IsLanPath(MyServer())
            End Get
        End Property
        ''' <summary>
        ''' Gives the root of CurDir, for example "C:\" for an executable anywhere on drive C.
        ''' </summary>
        Public Shared ReadOnly Property MyDrive() As String
            Get
                Return System.IO.Directory.GetDirectoryRoot(CurDir)
            End Get
        End Property
        ''' <summary>
        ''' Gives the executable's file name. chkAppServer uses it to check that a candidate server
        ''' folder holds the same program.
        ''' </summary>
        Public Shared ReadOnly Property MyExe() As String
            Get
                Return oLIB.Files.JustFName(Application.ExecutablePath).ToString
            End Get
        End Property
#End Region

#Region "ProductName+DevelopmentMediaLOC"
        ''' <summary>
        ''' Defaults that InitProductName replaces when it is given a matching security string.
        ''' </summary>
        Private Shared ProductName_v As String = "HISAB11"
        Private Shared DevMediaLOC_v As String = "J:\HISAB11\"
        Private Shared DevLocTxt_v As String = ""
        <System.ComponentModel.Description("Development Data Location with full path, Product Name")> _
        Public Shared Sub InitProductName(ByVal security As String, ByVal DevMediaLOC As String, ByVal ProductName As String)
            If z_code() = security Then
                DevMediaLOC_v = DevMediaLOC
                ProductName_v = ProductName
            End If
            AddHandler Application.ThreadException, AddressOf MyError.MYThreadHandler
            AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf MyError.MYExnHandler
        End Sub
        Public Shared ReadOnly Property ProductName() As String
            Get
                If IsInLan() Then
                    Return ProductName_v & " [LAN]"
                Else
                    Return ProductName_v
                End If
            End Get
        End Property
        ''' <summary>
        ''' A path from app_server.txt that OnAppServerTxtNm has accepted takes precedence over
        ''' DevMediaLOC_v, which is used otherwise.
        ''' </summary>
        <System.ComponentModel.Description("Must specify.")> _
        Friend Shared ReadOnly Property DevMediaLOC() As String
            Get
                If (DevLocTxt.Length > 0) Then
                    Return DevLocTxt
                Else
                    Return oLIB.AddBs(DevMediaLOC_v)
                End If
            End Get
        End Property
        Friend Shared ReadOnly app_server_TxtNm As String = "app_server.txt"
        ''' <summary>
        ''' Stays an empty string until a path is accepted, which is what DevMediaLOC's Length test
        ''' relies on.
        ''' </summary>
        Public Shared ReadOnly Property DevLocTxt() As String
            Get
                If DevLocTxt_v.Length > 0 Then
                    Return oLIB.AddBs(DevLocTxt_v)
                Else
                    Return DevLocTxt_v
                End If
            End Get
        End Property
        ''' <summary>
        ''' Clears the stored path first, so a missing, empty or rejected file makes the program
        ''' fall back to DevMediaLOC_v. The whole file text, including any line breaks, becomes the
        ''' candidate path, and it is kept only if chkAppServer accepts it.
        ''' </summary>
        Friend Shared Sub OnAppServerTxtNm()
            DevLocTxt_v = ""
            Dim filPath As String = HisabHome & app_server_TxtNm
            If (Not System.IO.File.Exists(filPath)) Then Exit Sub
            Dim Txt As String = ""
            Txt = My.Computer.FileSystem.ReadAllText(filPath)
            If Txt.Length > 0 Then
                Txt = oLIB.AddBs(Txt)
                If (chkAppServer(Txt)) Then DevLocTxt_v = Txt
            End If
        End Sub
        ''' <summary>
        ''' A folder is accepted only if it contains a file with the running executable's name and a
        ''' BIN subfolder. An empty path returns False without touching the disk.
        ''' </summary>
        Friend Shared Function chkAppServer(ByVal cPath As String) As Boolean
            Dim bRes As Boolean = False
            If cPath.Length > 0 Then
                cPath = oLIB.AddBs(cPath)
                If (System.IO.File.Exists(cPath & MyExe)) Then
                    If (System.IO.Directory.Exists(cPath & FolderBIN)) Then
                        bRes = True
                    End If
                End If
            End If
            Return bRes
        End Function
        Friend Shared ReadOnly tcpip_TxtNm As String = "tcpip.txt"
        ''' <summary>
        ''' Built on MyServer, so the tcpip.txt that is read moves with MyServer's choice of folder.
        ''' </summary>
        Private Shared Function tcpipFile() As String
            Return MyServer() & tcpip_TxtNm
        End Function
        Private Shared TcpIpAddress_v As String = ""
        Public Shared ReadOnly Property TcpIpAddress() As String
            Get
                Return TcpIpAddress_v
            End Get
        End Property
        ''' <summary>
        ''' Resets the address, then stores the file's entire text without parsing or trimming it.
        ''' If the file is absent, the address stays empty.
        ''' </summary>
        Friend Shared Sub GetTcpIpFromTxtFile()
            TcpIpAddress_v = ""
            If TcpIpFileExist() Then
                Dim Txt As String = ""
                Txt = My.Computer.FileSystem.ReadAllText(tcpipFile)
                TcpIpAddress_v = Txt
            End If
        End Sub
        Public Shared ReadOnly Property TcpIpFileExist() As Boolean
            Get
                Return System.IO.File.Exists(tcpipFile())
            End Get
        End Property
#End Region


        ''' <summary>
        ''' Cuts DevMediaLOC at its last backslash and returns the final folder name. For example,
        ''' "D:\APP\" becomes "D:\APP", and FileInfo.Name gives "APP". A value with no backslash
        ''' gives an empty string.
        ''' </summary>
        Public Shared ReadOnly Property FolderDevMedia() As String
            Get
                Dim x As String = DevMediaLOC.Trim
                If x.IndexOf("\"c) = -1 Then
                    Return ""
                Else
                    Return New System.IO.FileInfo(x.Substring(0, x.LastIndexOf("\"c))).Name.ToString
                End If
            End Get
        End Property
        ''' <summary>
        ''' Chooses the base folder for data, system, picture and report paths by checking which
        ''' folder actually holds the database files. The checks run again on every read, so each
        ''' caller does file I/O.
        ''' </summary>
        Public Shared ReadOnly Property MyServer() As String
            Get
                Dim mServer As String = ""
                Dim sl As Boolean = HisabSys.SystemData.Options.SupportLogin
                Dim so As Boolean = HisabSys.SystemData.Options.SupportCompanyOpen
                Dim ib As Boolean = HisabSys.BusinessData.Master.IsInitiated
                Dim sysDb As String = HisabSys.SystemData.Master.UserData.DbFileName
                Dim comDb As String = HisabSys.SystemData.Master.CompanyData.DbFileName
                ' With login support, HisabHome wins if HisabHome\BIN holds the system database
                ' file. DevMediaLOC is checked next.
                If sl = True Then
                    'System file must be there in MyServer.
                    If System.IO.File.Exists(oLIB.AddBs(oLIB.AddBs(HisabHome) & FolderSysPath) & sysDb) Then
                        mServer = oLIB.AddBs(HisabHome)
                    ElseIf System.IO.File.Exists(oLIB.AddBs(oLIB.AddBs(DevMediaLOC) & FolderSysPath) & sysDb) Then
                        mServer = oLIB.AddBs(DevMediaLOC)
                    End If
                End If
                ' When company opening is supported and business data is initiated with MDB,
                ' finding the company file under DATA overrides the login choice, with the same
                ' HisabHome-first order. SQL Server or uninitiated states keep the earlier choice.
                If so = True Then
                    If ib = True Then
                        If BusinessData.Master.DataBaseType = eDataBaseTyp.MDB Then
                            If System.IO.File.Exists(oLIB.AddBs(oLIB.AddBs(HisabHome) & FolderRootData) & comDb) Then
                                mServer = oLIB.AddBs(HisabHome)
                            ElseIf System.IO.File.Exists(oLIB.AddBs(oLIB.AddBs(DevMediaLOC) & FolderRootData) & comDb) Then
                                mServer = oLIB.AddBs(DevMediaLOC)
                            End If
                        Else 'SQL SERVER
                        End If
                    Else 'Need to Initiate.
                    End If
                End If
                ' If nothing was found, DevMediaLOC is used when that folder exists, and HisabHome
                ' otherwise.
                If (Not (mServer.Trim.Length > 0)) Then mServer = oLIB.AddBs(CStr(IIf(System.IO.Directory.Exists(DevMediaLOC), DevMediaLOC, HisabHome)))
                ' When the system database is not MDB and oLIB.IsDelopingMode is True, DevMediaLOC
                ' replaces any earlier choice.
                If SystemDatabaseType = eDataBaseTyp.MDB Then
                Else
                    If (oLIB.IsDelopingMode) Then
                        mServer = AddBs(DevMediaLOC)
                    End If
                End If
                Return mServer
            End Get
        End Property
        Public Shared ReadOnly Property FolderRootData() As String
            Get
                Return "DATA"
            End Get
        End Property
        ''' <summary>
        ''' The DATA folder under MyServer. MyServer checks here for the company database when it is
        ''' deciding which folder to use.
        ''' </summary>
        Public Shared ReadOnly Property RootDataPath() As String
            Get
                Return oLIB.AddBs(MyServer() & FolderRootData)
            End Get
        End Property
        Public Shared ReadOnly Property FolderSysPath() As String
            Get
                Return "BIN" 'System must in Server:BIN
            End Get
        End Property
        ''' <summary>
        ''' The BIN folder under MyServer, where the MDB checks expect the system and company
        ''' database files.
        ''' </summary>
        Public Shared ReadOnly Property SysPath() As String
            Get
                Return oLIB.AddBs(MyServer() & FolderSysPath)
            End Get
        End Property
        ''' <summary>
        ''' FolderBIN and BINPath are aliases of FolderSysPath and SysPath, so changing either base
        ''' name changes both.
        ''' </summary>
        Public Shared ReadOnly Property FolderBIN() As String
            Get
                Return FolderSysPath
            End Get
        End Property
        Public Shared ReadOnly Property BINPath() As String
            Get
                Return SysPath()
            End Get
        End Property
        ''' <summary>
        ''' Compares the two paths as lowercase strings only, so two different spellings of the same
        ''' folder compare as unequal.
        ''' </summary>
        Public Shared ReadOnly Property IsRunFromAppFolder() As Boolean
            Get
                Return (HisabHome.ToLower = MyServer.ToLower)
            End Get
        End Property
#Region "SystemDatabaseType+SystemPWD+UserData+CompanyData"

        Private Shared SystemDatabaseTyp_v As eDataBaseTyp = eDataBaseTyp.MDB
        Private Shared IsServerUsr_v As Boolean = False
        ''' <summary>
        ''' In server mode this file name is replaced with LoginDatabase, and it is not restored if
        ''' MDB mode is chosen again later.
        ''' </summary>
        Private Shared SysDbFile_v As String = "System.mdb" 'System file must in Server:BIN
        Private Shared SysFilePwd_v As String = "<system-db-password>"
        Private Shared UserTable_v As String = "usr"
        ''' <summary>
        ''' Also serves as the expected column list. chkUserTablePresentAtMdb and
        ''' chkUserTablePresentAtServer compare it exactly against lowercase column names joined by
        ''' ", ", so it must stay lowercase, in the table's column order, with exactly that
        ''' separator.
        ''' </summary>
        Private Shared UserTableStruct_v As String = "user_id, char_id, user_gr, user_name, pass"


        Private Shared CompanyDbName_v As String = "Company.mdb" 'System file must in Server:BIN
        Private Shared CompanyPwd_v As String = "<company-db-password>"
        Private Shared CompanyTable_v As String = "company"
        Private Shared CompanyTableStruct_v As String = "co_code, co_nm, open_dt, close_dt, pwd"

        <System.ComponentModel.Description("Database type of System,Campany (at BIN folder, default MDB).")> _
        Public Shared Sub InitSysDatabaseType(ByVal security As String, Optional ByVal dataBaseTyp As eDataBaseTyp = eDataBaseTyp.MDB)
            If (z_code() = security) Then
                SystemDatabaseTyp_v = dataBaseTyp
                IsServerUsr_v = CBool(dataBaseTyp)
                If (IsServerUsr) Then
                    CompanyDbName_v = LoginDatabase
                    SysDbFile_v = LoginDatabase
                End If
                UserData_v = New HisabSys.SystemData.tSysData(SysDbFile_v, SysFilePwd_v, UserTable_v, UserTableStruct_v)
                CompanyData_v = New tSysData(CompanyDbName_v, CompanyPwd_v, CompanyTable_v, CompanyTableStruct_v)
            End If
        End Sub
        Public Shared ReadOnly Property SystemDatabaseType() As eDataBaseTyp
            Get
                Return SystemDatabaseTyp_v
            End Get
        End Property
        Public Shared ReadOnly Property IsServerUsr() As Boolean
            Get
                Return IsServerUsr_v
            End Get
        End Property


        <System.ComponentModel.Description("MDB System file name (at BIN folder), Its password.")> _
        Public Shared Sub InitSysFile(ByVal security As String, ByVal sysFileName As String, Optional ByVal sysFilePwd As String = "")
            If (z_code() = security) Then
                SysDbFile_v = sysFileName
                If sysFilePwd.ToString.Trim.Length > 0 Then
                    SysFilePwd_v = sysFilePwd
                End If
                IsServerUsr_v = CBool(SystemDatabaseType)
                If IsServerUsr() Then
                    SysDbFile_v = LoginDatabase
                End If
                UserData_v = New HisabSys.SystemData.tSysData(SysDbFile_v, SysFilePwd_v, UserTable_v, UserTableStruct_v)
                CompanyData_v = New tSysData(CompanyDbName_v, CompanyPwd_v, CompanyTable_v, CompanyTableStruct_v)
            End If
        End Sub

        ''' <summary>
        ''' Needs no security string. It takes the table name from DataServer.UserTable and rebuilds
        ''' only the user descriptor.
        ''' </summary>
        Friend Shared Sub ReadyUserData()
            UserTable_v = DataServer.UserTable
            IsServerUsr_v = CBool(SystemDatabaseType)
            If IsServerUsr() Then
                SysDbFile_v = LoginDatabase
            End If
            UserData_v = New HisabSys.SystemData.tSysData(SysDbFile_v, SysFilePwd_v, UserTable_v, UserTableStruct_v)

        End Sub
        ''' <summary>
        ''' The company counterpart of ReadyUserData. It rebuilds only the company descriptor and
        ''' uses the table name from DataServer.CompanyTable.
        ''' </summary>
        Friend Shared Sub ReadyCompanyData()
            CompanyTable_v = DataServer.CompanyTable
            IsServerUsr_v = CBool(SystemDatabaseType)
            If IsServerUsr() Then
                CompanyDbName_v = LoginDatabase
            End If
            CompanyData_v = New tSysData(CompanyDbName_v, CompanyPwd_v, CompanyTable_v, CompanyTableStruct_v)
        End Sub
        Private Shared UserData_v As tSysData = Nothing
        ''' <summary>
        ''' Built on first read from the current fields if no Init or Ready method has run yet.
        ''' </summary>
        Public Shared ReadOnly Property UserData() As HisabSys.SystemData.tSysData
            Get
                If UserData_v Is Nothing Then
                    UserData_v = New HisabSys.SystemData.tSysData(SysDbFile_v, SysFilePwd_v, UserTable_v, UserTableStruct_v)
                End If
                Return UserData_v
            End Get
        End Property
        ''' <summary>
        ''' Caches only a True result, so a False result triggers a new check on every read. The
        ''' Init and Ready methods do not clear the cache. IsValidUserTableSure always checks again.
        ''' </summary>
        Public Shared ReadOnly Property IsValidUserTable() As Boolean
            Get
                If (Not IsValidUserTable_v) Then
                    If (IsServerUsr) Then
                        IsValidUserTable_v = chkUserTablePresentAtServer()
                    Else
                        IsValidUserTable_v = chkUserTablePresentAtMdb()
                    End If
                End If
                Return IsValidUserTable_v
            End Get
        End Property
        Public Shared ReadOnly Property IsValidUserTableSure() As Boolean
            Get
                If (IsServerUsr) Then
                    Return chkUserTablePresentAtServer()
                Else
                    Return chkUserTablePresentAtMdb()
                End If
            End Get
        End Property
        ''' <summary>
        ''' Checks the MDB file regardless of whether server mode is on.
        ''' </summary>
        Friend Shared ReadOnly Property IsValidUserTableMDB() As Boolean
            Get
                Return chkUserTablePresentAtMdb()
            End Get
        End Property
        ''' <summary>
        ''' Returns False outright unless server mode is on.
        ''' </summary>
        Friend Shared ReadOnly Property IsValidUserTableSQLServer() As Boolean
            Get
                If (IsServerUsr) Then
                    Return chkUserTablePresentAtServer()
                Else
                    Return False
                End If
            End Get
        End Property
        Private Shared IsValidUserTable_v As Boolean = False
        ''' <summary>
        ''' Requires the file in SysPath and the table to exist. It then selects the expected
        ''' columns with WHERE 1=0, which fetches the schema with no rows, and rebuilds the column
        ''' list in lowercase to compare against TableStruct. Extra table columns do not matter
        ''' because only the listed columns are selected. A missing column makes the query throw.
        ''' Application.Exit then requests shutdown and returns, so the function still returns
        ''' False.
        ''' </summary>
        Private Shared Function chkUserTablePresentAtMdb() As Boolean
            If (Not System.IO.File.Exists(SysPath() & UserData.DbFileName)) Then Return False
            Dim bOk As Boolean = False
            If DataMaster.oMDB.IsTableExist(UserData.TableName, UserData.ConnString) Then
                Try
                    Dim cActualFields As String = UserData.TableStruct
                    Dim cFieldsAll As String = ""
                    Dim cQry As String
                    cQry = "SELECT " & cActualFields & " FROM " & UserData.TableName & " WHERE 1=0 ; "
                    Dim dt As System.Data.DataTable
                    dt = DataMaster.oMDB.openQuery(cQry, UserData.ConnString, Nothing)
                    For Each oColumn As DataColumn In dt.Columns
                        cFieldsAll = cFieldsAll & IIf(cFieldsAll.Length > 0, ", ", "") & oColumn.ColumnName.ToString.ToLower
                    Next
                    bOk = (cActualFields = cFieldsAll)
                Catch ex As Exception
                    oLIB.ErrMessage(ex, "At: SystemData.Master.chkUserTablePresentAtMdb", False)
                    Application.Exit()
                End Try
            End If
            Return bOk
        End Function
        ''' <summary>
        ''' Checks existence through DDL.IsExistUsrTableInMaster, then runs the same WHERE 1=0
        ''' schema comparison over a connection built from LoginDatabase, LoginNm and LoginPwd.
        ''' </summary>
        Private Shared Function chkUserTablePresentAtServer() As Boolean
            Dim bOk As Boolean = False
            Dim UserTable As String = UserData.TableName
            Dim uServConnString As String = DataMaster.oSQL.mkConnString("master", "admin", "<sql-login-password>")
            uServConnString = DataMaster.oSQL.mkConnString(LoginDatabase(), LoginNm(), LoginPwd())
            If (DataMaster.oSQL.DDL.IsExistUsrTableInMaster(True, 900)) Then
                Try
                    Dim cActualFields As String = UserData.TableStruct
                    Dim cFieldsAll As String = ""
                    Dim cQry As String
                    cQry = "SELECT " & cActualFields & " FROM " & UserData.TableName & " WHERE 1=0 ; "
                    Dim dt As System.Data.DataTable
                    dt = DataMaster.oSQL.openQuery(cQry, uServConnString, Nothing, -100)
                    For Each oColumn As DataColumn In dt.Columns
                        cFieldsAll = cFieldsAll & IIf(cFieldsAll.Length > 0, ", ", "") & oColumn.ColumnName.ToString.ToLower
                    Next
                    bOk = (cActualFields = cFieldsAll)
                Catch ex As Exception
                    oLIB.ErrMessage(ex, "At: SystemData.Master.chkUserTablePresentAtServer", False)
                    Application.Exit()
                End Try
            End If
            Return bOk
        End Function
        Private Shared CompanyData_v As tSysData = Nothing
        ''' <summary>
        ''' Built on first read from the current company fields if no Init or Ready method has run
        ''' yet.
        ''' </summary>
        Public Shared ReadOnly Property CompanyData() As HisabSys.SystemData.tSysData
            Get
                '    "co_code varchar, co_nm varchar, open_dt datetime, close_dt datetime, pwd varchar"
                If CompanyData_v Is Nothing Then
                    CompanyData_v = New tSysData(CompanyDbName_v, CompanyPwd_v, CompanyTable_v, CompanyTableStruct_v)
                End If
                Return CompanyData_v
            End Get
        End Property
        Private Shared IsValidCompanyTable_v As Boolean = False
        ''' <summary>
        ''' Same caching rule as IsValidUserTable: a True result is kept, and a False result is
        ''' checked again on every read.
        ''' </summary>
        Public Shared ReadOnly Property IsValidCompanyTable() As Boolean
            Get
                If (Not IsValidCompanyTable_v) Then
                    If (IsServerUsr) Then
                        IsValidCompanyTable_v = chkCompanyTablePresentAtServer()
                    Else
                        IsValidCompanyTable_v = chkCompanyTablePresentAtMdb()
                    End If
                End If
                Return IsValidCompanyTable_v
            End Get
        End Property
        Public Shared ReadOnly Property IsValidCompanyTableSure() As Boolean
            Get
                If (IsServerUsr) Then
                    Return chkCompanyTablePresentAtServer()
                Else
                    Return chkCompanyTablePresentAtMdb()
                End If
            End Get
        End Property
        ''' <summary>
        ''' Unlike the user check, this comparison lowercases and trims both sides, so differences
        ''' of case or surrounding spaces in CompanyTableStruct_v do not cause a mismatch.
        ''' </summary>
        Private Shared Function chkCompanyTablePresentAtMdb() As Boolean
            If (Not System.IO.File.Exists(SysPath() & CompanyData.DbFileName)) Then Return False
            Dim bOk As Boolean = False
            If DataMaster.oMDB.IsTableExist(CompanyData.TableName, CompanyData.ConnString) Then
                Try
                    Try
                        Dim cActualFields As String = CompanyData.TableStruct
                        Dim cFieldsAll As String = ""
                        Dim cQry As String
                        cQry = "SELECT " & cActualFields & " FROM " & CompanyData.TableName & " WHERE 1=0 ; "
                        Dim dt As System.Data.DataTable
                        dt = DataMaster.oMDB.openQuery(cQry, CompanyData.ConnString, Nothing)
                        For Each oColumn As DataColumn In dt.Columns
                            cFieldsAll = cFieldsAll & IIf(cFieldsAll.Length > 0, ", ", "") & oColumn.ColumnName.ToString.ToLower
                        Next
                        bOk = cActualFields.ToLower.Trim = cFieldsAll.ToLower.Trim
                    Catch ex As Exception
                        oLIB.ErrMessage(ex, "At: SystemData.Master.chkCompanyTablePresentAtMdb", False)
                        Application.Exit()
                    End Try
                Finally
                End Try
            Else
            End If
            Return bOk
        End Function

        ''' <summary>
        ''' Connects through oSQL.MasterConnString rather than the login fields. Errors appear in a
        ''' plain MessageBox before Application.Exit, and the function then returns False.
        ''' </summary>
        Private Shared Function chkCompanyTablePresentAtServer() As Boolean
            Dim bOk As Boolean = False
            Dim comTable As String = CompanyData.TableName
            Dim cServConnString As String = DataMaster.oSQL.MasterConnString
            If (DataMaster.oSQL.DDL.IsExistCompanyTableInMaster(True, 900)) Then
                Try
                    Dim cActualFields As String = CompanyData.TableStruct
                    Dim cFieldsAll As String = ""
                    Dim cQry As String
                    cQry = "SELECT " & cActualFields & " FROM " & CompanyData.TableName & " WHERE 1=0 ; "
                    Dim dt As System.Data.DataTable
                    dt = DataMaster.oSQL.openQuery(cQry, cServConnString, Nothing, -100)
                    For Each oColumn As DataColumn In dt.Columns
                        cFieldsAll = cFieldsAll & IIf(cFieldsAll.Length > 0, ", ", "") & oColumn.ColumnName.ToString.ToLower
                    Next
                    bOk = cActualFields.ToLower.Trim = cFieldsAll.ToLower.Trim
                Catch ex As Exception
                    System.Windows.Forms.MessageBox.Show(ex.Message, "At: SystemData.Company.Master.chkValidCompanyFilePresent55")
                    Application.Exit()
                End Try
            End If
            Return bOk
        End Function
#End Region

#Region "PicturePath"
        Public Shared ReadOnly Property FolderPicture() As String
            Get
                Return "PICTURES"
            End Get
        End Property
        ''' <summary>
        ''' PICTURES under MyServer, so it moves whenever MyServer's choice changes.
        ''' </summary>
        Public Shared ReadOnly Property PicturePath() As String
            Get
                Return oLIB.AddBs(oLIB.AddBs(MyServer) & FolderPicture)
            End Get
        End Property
        Private Shared Icon_v As System.Drawing.Icon = Nothing
        ''' <summary>
        ''' The getter ignores security and falls back to the embedded Hisab resource icon until an
        ''' icon has been set. The setter needs a matching security string.
        ''' </summary>
        Public Shared Property Icon(ByVal security As String) As System.Drawing.Icon
            Get
                If (Not Icon_v Is Nothing) Then
                    Return Icon_v
                End If
                Return CType(My.Resources.Hisab, System.Drawing.Icon)
            End Get
            Set(ByVal value As System.Drawing.Icon)
                If (security = z_code()) Then Icon_v = value
            End Set
        End Property
        ''' <summary>
        ''' Passes z_code only to satisfy the parameter; the getter does not check it.
        ''' </summary>
        Public Shared ReadOnly Property Icon() As System.Drawing.Icon
            Get
                Return Icon(z_code())
            End Get
        End Property
        Private Shared Logo_v As System.Drawing.Image = Nothing
        ''' <summary>
        ''' Works like Icon, and falls back to the Hisab_04 image resource until a logo has been
        ''' set.
        ''' </summary>
        Public Shared Property Logo(ByVal security As String) As System.Drawing.Image
            Get
                If (Not Logo_v Is Nothing) Then
                    Return Logo_v
                End If
                Return My.Resources.Hisab_04
            End Get
            Set(ByVal value As System.Drawing.Image)
                If (security = z_code()) Then Logo_v = value
            End Set
        End Property
        Public Shared ReadOnly Property Logo() As System.Drawing.Image
            Get
                Return Logo(z_code())
            End Get
        End Property
#End Region

#Region "SystemReportPath"
        Public Shared ReadOnly Property FolderReports() As String
            Get
                Return "REPORTS"
            End Get
        End Property
        ''' <summary>
        ''' ReportsPath, ReportsDosPath and ExportsPath all sit under MyServer. DOS and EXPORTS are
        ''' subfolders of REPORTS.
        ''' </summary>
        Public Shared ReadOnly Property ReportsPath() As String
            Get
                Return oLIB.AddBs(oLIB.AddBs(MyServer) & FolderReports)
            End Get
        End Property
        Public Shared ReadOnly Property ReportsDosPath() As String
            Get
                Return oLIB.AddBs(oLIB.AddBs(MyServer) & oLIB.AddBs(FolderReports) & "DOS")
            End Get
        End Property
        Public Shared ReadOnly Property ExportsPath() As String
            Get
                Return oLIB.AddBs(oLIB.AddBs(MyServer) & oLIB.AddBs(FolderReports) & "EXPORTS")
            End Get
        End Property
#End Region

        Private Shared EnableVisualStyles_v As Boolean = False
        <System.ComponentModel.DefaultValue(False)> _
        Public Shared Property EnableVisualStyles() As Boolean
            Get
                Return EnableVisualStyles_v
            End Get
            Set(ByVal value As Boolean)
                EnableVisualStyles_v = value
                If EnableVisualStyles_v Then
                    Application.EnableVisualStyles()
                End If
            End Set
        End Property

        ''' <summary>
        ''' The SMS number is stored as a Long, so leading zeros cannot be kept. The landline is
        ''' free text, and both can be replaced through the Friend setters.
        ''' </summary>
        Private Shared PhoneSms_v As Long = 5550100100
        Private Shared PhoneLand_v As String = "(01234) 555010/555011"
        Public Shared ReadOnly Property PhoneSms() As Long
            Get
                Return PhoneSms_v
            End Get
        End Property
        Friend Shared WriteOnly Property PhoneSmsSet() As Long
            Set(ByVal value As Long)
                PhoneSms_v = value
            End Set
        End Property
        Public Shared ReadOnly Property PhoneLand() As String
            Get
                Return PhoneLand_v
            End Get
        End Property
        Friend Shared WriteOnly Property PhoneLandSet() As String
            Set(ByVal value As String)
                PhoneLand_v = value
            End Set
        End Property


#Region "MainForm"
        Private Shared MainForm_v As Form = Nothing
        Public Shared ReadOnly Property MainForm() As System.Windows.Forms.Form
            Get
                Return MainForm_v
            End Get
        End Property
        ''' <summary>
        ''' Runs after SetMainForm has assigned the new form. When a previous form existed, the
        ''' second pair of RemoveHandler calls detaches any handlers already on the new form, so
        ''' passing the same form twice still leaves exactly one Load and one FormClosing
        ''' subscription.
        ''' </summary>
        Private Shared Sub OnMainFormChanged(ByVal IsEmpty As Boolean)
            If IsEmpty = False Then 'Then need to remove.
                RemoveHandler MainForm_v.Load, AddressOf MainFormLoad
                RemoveHandler MainForm_v.FormClosing, AddressOf MainFormClosing
            End If
            AddHandler MainForm_v.Load, AddressOf MainFormLoad
            AddHandler MainForm_v.FormClosing, AddressOf MainFormClosing
        End Sub
        ''' <summary>
        ''' Detaches the handlers from the old form before the reference is replaced, so the old
        ''' form stops updating shared state. MainForm is declared ByRef but is only read. Passing
        ''' Nothing throws when the handlers are attached.
        ''' </summary>
        Public Shared Sub SetMainForm(ByRef MainForm As Form)
            Dim IsEmpty As Boolean = (MainForm_v Is Nothing)
            If Not IsEmpty Then
                RemoveHandler MainForm_v.Load, AddressOf MainFormLoad
                RemoveHandler MainForm_v.FormClosing, AddressOf MainFormClosing
            End If
            MainForm_v = MainForm
            OnMainFormChanged(IsEmpty)
        End Sub
        ''' <summary>
        ''' Cancels closing while oLIB.IsThreadedSysAlive reports a background job. Otherwise a
        ''' yes/no prompt appears if Options.SupprotCloseDialog is set. Only when closing goes ahead
        ''' is the form marked as not shown and the open company closed through Co_Close.
        ''' </summary>
        Private Shared Sub MainFormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
            If oLIB.IsThreadedSysAlive Then
                MessageBox.Show("Please wait!" & vbNewLine & "Processing a background job.", "A Threaded Task")
                e.Cancel = True
                Exit Sub
            End If
            If Options.SupprotCloseDialog Then
                If (oLIB.Dialogs.YesNo() = eYesNoANS.Yes) Then
                    e.Cancel = False
                    MainFormShowing_v = False
                Else
                    e.Cancel = True
                End If
            Else
                e.Cancel = False
                MainFormShowing_v = False
            End If
            If Not e.Cancel Then
                If Company.Master.CurCode.ToString.Length > 0 Then
                    Company.Master.Co_Close()
                End If
            End If
        End Sub
        ''' <summary>
        ''' With no company open, Default_dt gets Now. Because chkDefault_dt passes a date through
        ''' unclamped when no company is open, this stores today's date. The status bar, wallpaper
        ''' and colours are then refreshed.
        ''' </summary>
        Friend Shared Sub MainFormLoad(ByVal sender As Object, ByVal e As System.EventArgs)
            MainFormShowing_v = True
            If Company.Master.EmptyCo Then
                SystemData.Master.Default_dt = Now()
                HisabStatusBar.AllREFRESH()
                WallPaper.SetNew("")
                WallColors.SetColors()
            End If
        End Sub
        Private Shared MainFormShowing_v As Boolean = False
        Public Shared ReadOnly Property IsMdiParentSHOWN() As Boolean
            Get
                Return MainFormShowing_v
            End Get
        End Property
        Public Shared ReadOnly Property IsMainFormShown() As Boolean
            Get
                Return IsMdiParentSHOWN()
            End Get
        End Property
        ''' <summary>
        ''' Lets Friend callers override the shown flag, but only with a matching security string.
        ''' </summary>
        Friend Shared Sub SetMainFormShowing(ByVal security As String, ByVal bShowing As Boolean)
            If z_code() = security Then
                MainFormShowing_v = bShowing
            End If
        End Sub
#End Region

        ''' <summary>
        ''' The default screen size preference, and the only size that MonitorIsOk accepts.
        ''' </summary>
        Private Shared DefaSIZE As New System.Drawing.Size(1024, 768)
        Private Shared MonitorSizePref_v As System.Drawing.Size = System.Drawing.Size.Empty
        ''' <summary>
        ''' The getter ignores all arguments. The setter ignores the assigned value and stores New
        ''' Size(w, h). Because an empty size is replaced by DefaSIZE on read, setting w=0 and h=0
        ''' reads back as 1024x768.
        ''' </summary>
        Public Shared Property MonitorSizePref(ByVal security As String, ByVal w As Integer, ByVal h As Integer) As System.Drawing.Size
            Get
                If (MonitorSizePref_v = Size.Empty) Then
                    MonitorSizePref_v = DefaSIZE
                End If
                Return MonitorSizePref_v
            End Get
            Set(ByVal value As System.Drawing.Size)
                If (z_code() = security) Then
                    MonitorSizePref_v = New Size(w, h)
                End If
            End Set
        End Property
        Public Shared ReadOnly Property MonitorSizePref() As System.Drawing.Size
            Get
                If (MonitorSizePref_v = Size.Empty) Then
                    MonitorSizePref_v = DefaSIZE
                End If
                Return MonitorSizePref_v
            End Get
        End Property
        ''' <summary>
        ''' Delegates to oLIB.Systems.MonitorSize. ScreenWorkArea instead reports the primary
        ''' screen's working area, which excludes taskbars and docked windows.
        ''' </summary>
        Public Shared ReadOnly Property MonitorSize() As System.Drawing.Size
            Get
                Return oLIB.Systems.MonitorSize
            End Get
        End Property
        Public Shared ReadOnly Property ScreenWorkArea() As System.Drawing.Rectangle
            Get
                Return My.Computer.Screen.WorkingArea
            End Get
        End Property
        ''' <summary>
        ''' Exact equality with 1024x768, so a 1920x1080 monitor gives False.
        ''' </summary>
        Public Shared ReadOnly Property MonitorIsOk() As Boolean
            Get
                Return MonitorSize() = DefaSIZE
            End Get
        End Property


    End Class
End Namespace
