' Collects start-up settings for the application and then launches it. Each setter either forwards
' at once to SystemData, Authentication or BusinessData along with the security code given to the
' constructor, or stores the value in a field and raises a flag that Submit reads later. Submit
' must be the last call: it applies the flagged settings in a fixed order, runs Authentication's
' legality and date checks and the login, opens the business database and shows the main form
' modally. It then calls Application.Exit, so the run ends when Submit returns.
Imports System.ComponentModel

Imports HisabSys.oLIB.CULTURE
Imports System.Drawing.Drawing2D

Namespace HisabSys.Config
Public Class Init
    ''' <summary>
    ''' Passed to every SystemData, Authentication and BusinessData call that takes one; set once in
    ''' the constructor.
    ''' </summary>
    Private security As String = ""

    '===============================================================================
    Dim nSpanYear As Integer = 1
    ''' <summary>
    ''' Submit passes nSpanYear on only when SetSpanYear raised this flag, so the initial value of 1
    ''' is not sent by itself.
    ''' </summary>
    Dim bSpanYrChange As Boolean = False
    '
    Dim bSkin As Object = False
    ''' <summary>
    ''' Flags read by Submit; SetSkin and SetTheme raise them, and SetThemeCustom clears both so
    ''' that earlier SetSkin or SetTheme calls do not overwrite the custom theme.
    ''' </summary>
    Dim bTheme As Boolean = False
    '
    Private Skin_v As eSkin = eSkin.Theme
    Private Theme_v As eTheme = eTheme.Default
    '
    Dim bIsValid As Boolean = True
    '
    Dim SysFileNm As String = SystemData.Master.UserData.DbFileName
    ''' <summary>
    ''' The system file name and password start from the current user data; they reach SystemData
    ''' only if SetSysFile raised bSysChange and the system database type is MDB.
    ''' </summary>
    Dim SysFilePwd_v As String = SystemData.Master.UserData.Pwd
    Dim bSysChange As Boolean = False
    '
    Dim SysFileDatabaseTyp As eDataBaseTyp = eDataBaseTyp.MDB
    ''' <summary>
    ''' Raised by SetSysDatabaseType; without it, Submit leaves SystemData's system database type as
    ''' it is.
    ''' </summary>
    Dim bSysDbChange As Boolean = False
    '
    Private masterForm_v As Form = Nothing
    '
    Private SupportLogin_v As Boolean = False
    ''' <summary>
    ''' Copies of the flags passed to the last Submit call.
    ''' </summary>
    Private SupportCompanyOpen_v As Boolean = False
    '
    Private bExited As Boolean = False
    '
    Private PhoneSms_v As Long = 9000000001
    Private PhoneLand_v As String = "(01234) 555100/555200"
    '
    Private DataBaseTyp_v As eDataBaseTyp
    ''' <summary>
    ''' The server login and catalog take SystemData's values at construction time;
    ''' SetBusinessServer replaces all three, and SetBusiness replaces only the catalog and
    ''' password.
    ''' </summary>
    Private ServerUser As String = SystemData.Master.LoginNm
    Private ServerUserPwd As String = SystemData.Master.LoginPwd
    Private ServerDatabase As String = SystemData.DataServer.Catalog
    '
    '===============================================================================
    Public Sub New(ByVal security1 As String)
        security = security1
    End Sub
    '===============================================================================
    <Description("Development Data Location with full path, Product Name")> _
    Public Sub SetProductName(ByVal DevMediaLOC As String, ByVal ProductName As String)
        ' Skipped entirely when both IsSpZDevLoc and z_user are set on SystemData.Master.
        If SystemData.Master.IsSpZDevLoc AndAlso SystemData.Master.z_user Then Exit Sub
        SystemData.Master.InitProductName(security, DevMediaLOC, ProductName)
    End Sub
    '===============================================================================
    <Description("AuthoringMode, PermitDt as yyyymmdd, KeyValue.")> _
    Public Sub SetAuthentication(ByVal AuthoringMode As eAuthoringMode, ByVal PermitDt As String, ByVal KeyValue As String)
        ' Skipped when Authentication.Master.IsSpZPermitDt and z_user are both set.
        If Authentication.Master.IsSpZPermitDt AndAlso SystemData.Master.z_user Then Exit Sub
        Authentication.Master.Init(security, AuthoringMode, PermitDt, KeyValue)

    End Sub
    '===============================================================================
    Public Sub SetPowerUsrCode(ByVal pwrUsrPwd As String)
        SystemData.Master.SetPowerUsrCode(pwrUsrPwd)
    End Sub
    '===============================================================================
    Public Sub SetAppLockData(ByVal cAppNm As String, ByVal cAppKey As String, Optional ByVal nSid As Integer = 2)
        Authentication.Master.SetAppLockData(security, cAppNm, cAppKey, nSid)
    End Sub
    '===============================================================================
    Public Sub SetSpanYear(ByVal nYear As Integer)
        ' Only stored here; Submit applies it after ChkLegal succeeds.
        nSpanYear = nYear
        bSpanYrChange = True
    End Sub
    '===============================================================================
    Public WriteOnly Property SetSkin() As eSkin
        Set(ByVal Skin As eSkin)
            ' Takes effect in Submit, not here.
            Skin_v = Skin
            bSkin = True
        End Set
    End Property
    '===============================================================================
    Public WriteOnly Property SetTheme() As eTheme
        Set(ByVal Theme As eTheme)
            Theme_v = Theme
            bTheme = True
        End Set
    End Property
    '===============================================================================
    Public Sub SetThemeCustom(ByVal formGradient As FillColorNoMouseManager, ByVal buttonGradient As FillColorNoMouseManager, ByVal bttnsFlat As Color, ByVal bttnBack As Color, ByVal bttnBorder As Color, Optional ByVal desc As String = "Custom")
        ' Applied at once rather than in Submit: the skin becomes Theme, the theme becomes Custom,
        ' and the custom ThemeBase is attached.
        Dim CustThem As New ThemeBase(formGradient, buttonGradient, bttnsFlat, bttnBack, bttnBorder, desc)
        '
        SystemData.Master.SkinType(security) = eSkin.Theme : SystemData.Master.Theme = eTheme.Custom
        ' Clearing the flags stops Submit from replacing the custom theme with a value from an
        ' earlier SetSkin or SetTheme; a SetSkin or SetTheme made after this call still wins.
        bSkin = False : bTheme = False
        '
        SystemData.Skins.Themes.AttachCustom = CustThem
    End Sub
    '===============================================================================
    '
    Public Function MkThemeGradientColor(ByVal coloA As Color, ByVal coloB As Color, ByVal coloC As Color, ByVal FillType As eFillType) As FillColorNoMouseManager
        ' FillColor and FillTypeLinear keep the manager's defaults; only the three gradient
        ' colours and the fill type are set.
        Dim ColoNo As New FillColorNoMouseManager()
        With ColoNo
            .FillColorA = coloA
            .FillColorB = coloB
            .FillColorC = coloC
            .FillType = FillType
        End With
        Return ColoNo

    End Function
    '===============================================================================
    '
    Public Function GetWallpaperColors(ByVal colo As Color, ByVal coloA As Color, ByVal coloB As Color, ByVal coloC As Color, _
                              Optional ByVal FillType As eFillType = eFillType.GradientLinear, Optional ByVal FillTypeLinear As LinearGradientMode = LinearGradientMode.ForwardDiagonal) As tWallColor

        ' Enums are stored as their Integer values and colours as ARGB integers, so the tWallColor
        ' holds only numbers; the defaults give a linear gradient in the forward-diagonal
        ' direction.
        Dim mWallColor As New tWallColor(CInt(FillType), CInt(FillTypeLinear), colo.ToArgb, coloA.ToArgb, coloB.ToArgb, coloC.ToArgb)
        Return mWallColor

    End Function
    '=========================================================
    ' Sets Application Icon
    '=============================================================
    Public WriteOnly Property SetIconFromFile() As String
        Set(ByVal strIcon As String)
            ' When the resolved file name is empty, the property exits and the current icon stays.
            strIcon = ZENVAREX.Icons.GetIconFileName(strIcon)
            If ModuleSystem.IsEmpty(strIcon) Then Exit Property
            '
            SystemData.Master.Icon(security) = ZENVAREX.Icons.GetIcon(strIcon)
        End Set
    End Property
    '=============================================================
    ' Sets Application Icon
    '=============================================================
    Public Sub SetIcon(ByVal ico As Icon)
        ' A null icon leaves the current one in place.
        If ico Is Nothing Then Exit Sub
        '
        SystemData.Master.Icon(security) = ico
    End Sub
    '=============================================================
    Public Sub SetLogo(ByVal img As Image)
        If img Is Nothing Then Exit Sub
        SystemData.Master.Logo(security) = img
    End Sub
    '=========================================================
    ' Sets Application Logo
    ' example SetLogo("world.gif")
    '=============================================================
    Public Sub SetLogo(ByVal imgFile As String)
        Dim img As Image = Nothing
        Dim strFile As String = ""
        '
        strFile = ZENVAREX.Images.GetPicPATH(imgFile)
        If strFile.Length > 0 Then
            img = ZENVAREX.Images.GetImage(strFile, True)
            img = ZENVAREX.Images.ResizeImage(img, New Size(64, 64), True)
        End If
        If img Is Nothing Then Exit Sub
        SystemData.Master.Logo(security) = img
    End Sub
    '=============================================================
    'Server (Catalog,  User, Password)
    '=============================================================
    <Description("DataBase type, DataPath or UserId, DataBase name, Password")> _
    Public Sub SetBusinessServer(ByVal dataBaseTyp As eDataBaseTyp, ByVal userId As String, ByVal dataFileNm As String, ByVal dataFilePwd As String)
        '
        If dataBaseTyp = eDataBaseTyp.MDB Then
            ' MDB is rejected here: the warning is shown and bIsValid is cleared, which makes
            ' Submit exit the application at once; the values below are still stored.
            MessageBox.Show("You would like to use Database Type MDB." & vbCrLf & vbCrLf & _
                            "Please, use SetBusiness() instead of SetBusinessServer()", "HISAB: 1st Level Dll", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            bIsValid = False
        End If

        DataBaseTyp_v = dataBaseTyp
        ServerUser = userId
        ServerDatabase = dataFileNm
        ServerUserPwd = dataFilePwd
    End Sub
    '===============================================================================
    Public Sub SetBusinessServer(ByVal dataBaseTyp As eDataBaseTyp, ByVal catalogName As String)
        ' Uses the current SystemData login name and password as the server credentials.
        SetBusinessServer(dataBaseTyp, SystemData.Master.LoginNm, catalogName, SystemData.Master.LoginPwd)
    End Sub
    '===============================================================================
    Public Sub SetBusinessServer(ByVal catalogName As String)
        ' Same as the two-argument form, with SQL Server as the type.
        SetBusinessServer(eDataBaseTyp.SQLServer, SystemData.Master.LoginNm, catalogName, SystemData.Master.LoginPwd)

    End Sub
    '===============================================================================
    <Description("DataBase type, DataBase name, Password")> _
    Public Sub SetBusiness(ByVal dataFileNm As String, ByVal dataFilePwd As String)
        ' Sets the MDB type, file name and password; ServerUser keeps its earlier value.
        DataBaseTyp_v = eDataBaseTyp.MDB
        ServerDatabase = dataFileNm
        ServerUserPwd = dataFilePwd
    End Sub
    '===============================================================================
    <Description("DataBase type, DataBase name, Password")> _
    Public Sub SetBusinessData(ByVal dataFileNm As String, ByVal dataFilePwd As String)
        ' Alias of SetBusiness.
        SetBusiness(dataFileNm, dataFilePwd)
    End Sub
    '===============================================================================
    ' Sets Application Wallpaper
    ' example SetWallPaper("world.gif")
    '=============================================================
    Public Sub SetWallPaper(ByVal cPic As String)
        ' Forwarded at once with the security code; no flag is kept for Submit.
        SystemData.WallPaper.SetDefaPicFileNm(security, cPic)
    End Sub
    '===============================================================================
    Public Sub SetPeriodTable(ByVal cPeriodTable As String, ByVal cPeriodDateField As String)
        ' Forwarded at once; Period ignores it if the security code does not match or either name
        ' is empty.
        BusinessData.Period.InitPeriodTable(security, cPeriodTable, cPeriodDateField)
    End Sub
    '===============================================================================
    Public Sub SetSysFile(ByVal sysFileName As String, Optional ByVal sysFilePwd As String = "")
        ' Only stored here; Submit applies them when the system database type is MDB.
        SysFileNm = sysFileName
        SysFilePwd_v = sysFilePwd
        '
        bSysChange = True
    End Sub
    '===============================================================================
    Public Sub SetSysDatabaseType(Optional ByVal dataBaseTyp As eDataBaseTyp = eDataBaseTyp.MDB)
        SysFileDatabaseTyp = dataBaseTyp
        bSysDbChange = True
    End Sub
    '===============================================================================
    Public WriteOnly Property MasterForm() As Form
        Set(ByVal Form As Form)
            ' Setting Nothing clears the local field but leaves SystemData's main form as it was;
            ' Submit shows SystemData.Master.MainForm, not this field.
            masterForm_v = Form
            If masterForm_v Is Nothing Then Exit Property
            '
            SystemData.Master.SetMainForm(masterForm_v)
        End Set
    End Property
    '===============================================================================
    '
    Private Sub resetSysCulture()
        ' Submit adds this handler on every call, so the bExited guard makes the system culture
        ' reset happen once per run.
        If bExited Then Exit Sub
        '
        oLIB.CULTURE.SetSystemCulture()
        bExited = True
    End Sub
    '===============================================================================
    Public WriteOnly Property PhoneSms() As Long
        Set(ByVal PhoneNo As Long)
            PhoneSms_v = PhoneNo
        End Set
    End Property
    '===============================================================================
    Public WriteOnly Property PhoneLand() As String
        Set(ByVal PhoneNo As String)
            PhoneLand_v = PhoneNo
        End Set
    End Property
    '===============================================================================
    Public Sub Submit()
        ' All overloads end in the three-argument Submit; this one and the two-argument one turn
        ' the close prompt on.
        Submit(True, True, True)
    End Sub
    '===============================================================================
    Public Sub Submit(Optional ByVal bSupportLogin As Boolean = True, Optional ByVal bSupportCoOpen As Boolean = True)
        Submit(bSupportLogin, bSupportCoOpen, True)
    End Sub
    '===============================================================================
    ' Submits all the settings
    ' Before calling Submit() you need
    ' to call SetMainForm()
    '
    '=============================================================
    Public Sub Submit(Optional ByVal bSupportLogin As Boolean = True, Optional ByVal bSupportCoOpen As Boolean = True,
                      Optional ByVal bFormClosePrompt As Boolean = True)
        '
        If bIsValid = False Then Application.Exit() : Exit Sub
        '
        SystemData.Master.PhoneSmsSet = PhoneSms_v
        ' Published before any check, so SystemData holds the phone values and the close-prompt
        ' choice even when later checks fail.
        SystemData.Master.PhoneLandSet = PhoneLand_v
        SystemData.Options.SupprotCloseDialogSet = bFormClosePrompt
        '
        SupportLogin_v = bSupportLogin
        ' Kept locally; the login flag also goes to SystemData.Options after ChkLegalDate, and the
        ' company-open flag only after a valid login.
        SupportCompanyOpen_v = bSupportCoOpen
        '
        If SystemData.Master.IsSetCulture = False Then SetHisabCulture()
        '
        AddHandler Application.ApplicationExit, AddressOf resetSysCulture
        '
        If bSkin = True Then
            ' Applied only if SetSkin ran after the last SetThemeCustom.
            SystemData.Master.SkinType(security) = Skin_v
        End If
        '
        If bTheme Then
            SystemData.Master.Theme = Theme_v
        End If
        '
        SystemData.Master.GetTcpIpFromTxtFile()
        '
        SystemData.Master.OnAppServerTxtNm()
        '
        Dim bDbServer As Boolean = False
        ' bDbServer is true only for a nonzero database type whose catalog name differs from
        ' hisab, ignoring case and surrounding spaces; for example, with a nonzero type, catalog "
        ' HISAB " gives false, while catalog Accounts gives true.
        If DataBaseTyp_v Then
            bDbServer = Not ServerDatabase.Trim.ToLower.Equals("hisab".Trim.ToLower)
        End If
        '
        If bSysDbChange Then
            ' Applied only when SetSysDatabaseType ran; the system file test below uses the local
            ' SysFileDatabaseTyp, which stays MDB unless that method changed it.
            SystemData.Master.InitSysDatabaseType(security, SysFileDatabaseTyp)
        End If

        '
        If SysFileDatabaseTyp = eDataBaseTyp.MDB And bSysChange Then
            SystemData.Master.InitSysFile(security, SysFileNm, SysFilePwd_v)
        End If

        '
        If bDbServer = True Then
            ' A server catalog other than hisab is opened, and user and company data are readied,
            ' before the legality and login checks; otherwise a non-MDB business database is
            ' opened only after a valid login.
            BusinessData.Master.InitServer(security, DataBaseTyp_v, ServerUser, ServerDatabase, ServerUserPwd)
            SystemData.Master.ReadyUserData()
            SystemData.Master.ReadyCompanyData()
        End If
        '
        Dim bPermit As New Authentication.System
        '
        If bPermit.ChkLegal Then
            ' Runs before the date check, so the span year is set even when ChkLegalDate then
            ' fails.
            If bSpanYrChange Then SystemData.Company.Period.SetSpanYear(security, nSpanYear)
            If Authentication.Permit.ChkLegalDate Then
                ' The login support flag is set before ValidLogin is read; when ValidLogin is
                ' false, nothing more is opened or shown and the method falls through to
                ' Application.Exit.
                SystemData.Options.SupportLogin(security) = bSupportLogin
                If SystemData.User.Master.ValidLogin Then
                    If DataBaseTyp_v = eDataBaseTyp.MDB Then
                        ' An MDB business file uses the file name and password given to
                        ' SetBusiness; ServerUser is not passed.
                        BusinessData.Master.Init(security, eDataBaseTyp.MDB, ServerDatabase, ServerUserPwd)
                    Else
                        If bDbServer = False Then
                            BusinessData.Master.InitServer(security, DataBaseTyp_v, ServerUser, ServerDatabase, ServerUserPwd)
                            SystemData.Master.ReadyUserData()
                            SystemData.Master.ReadyCompanyData()
                        End If
                    End If
                    SystemData.Options.SupportCompanyOpen(security) = bSupportCoOpen
                    If SystemData.Master.MainForm IsNot Nothing Then
                        ' ShowDialog blocks here until the main form closes; the Application.Exit
                        ' below then ends the run.
                        SystemData.Master.MainForm.ShowDialog()
                    Else
                        If SystemData.Master.z_user Then MessageBox.Show("Please, SetMainForm ")
                    End If

                End If
            Else
                If SystemData.Master.z_user Then MessageBox.Show("Does not satisfy system date")
            End If
            '
            Application.Exit()
        Else
            ' Every path through Submit ends in Application.Exit, including this failed ChkLegal
            ' branch.
            If SystemData.Master.z_user Then MessageBox.Show("Does not satisfy, bPermit.ChkLegal ")
            Application.Exit()
        End If
    End Sub
End Class

End Namespace
