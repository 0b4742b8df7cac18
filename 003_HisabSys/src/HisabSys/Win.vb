' Gathers facts about the running environment: the Windows edition, service pack and version
' numbers, OS bitness, the CLR version, the installed Access version and bitness, and the versions
' of assemblies on disk. The nested Systems.Win.Versions class gets its data from the GetVersionEx
' and GetProductInfo native calls, the CurrentVersion registry key and an IsWindows10 check that
' pins the version to 10.0. The outer oLIB.Versions class wraps Environment, My.Computer.Info and
' those members into descriptive strings such as WinDesc and AccessDesc. Only Edition is cached,
' so every other member queries the registry, WMI, COM objects or the disk again on each call.
Imports Microsoft.Win32
Imports System.Reflection
Imports System.Runtime.InteropServices

Namespace HisabSys

    Partial Public Class oLIB
        Partial Public NotInheritable Class Systems


            Partial Public NotInheritable Class Win

                Partial Public NotInheritable Class Versions

                    ''' <summary>
                    ''' Cache for Edition, which stays Nothing until the first read. After that the
                    ''' computed string, even an empty one, is returned without calling Windows
                    ''' again for the rest of the process.
                    ''' </summary>
                    Private Shared s_Edition As String
                    ''' <summary>
                    ''' The edition of Microsoft Windows.
                    ''' </summary>
                    Public Shared ReadOnly Property Edition() As String
                        Get
                            ' Only Nothing means "not computed yet", so if GetVersionEx fails on
                            ' the first call, the empty result is cached and returned on every
                            ' later call.
                            If Not s_Edition Is Nothing Then
                                Return s_Edition
                            End If

                            Dim EditionValue As String = String.Empty
                            Dim osVersion As OperatingSystem = Environment.OSVersion

                            Dim osVersionInfo As NativeMethods.OSVERSIONINFOEX = New NativeMethods.OSVERSIONINFOEX

                            ' GetVersionEx requires the structure's size field to be filled before
                            ' the call, because that is how the API tells which structure layout
                            ' was passed; the call fails otherwise.
                            osVersionInfo.dwOSVersionInfoSize = Marshal.SizeOf(GetType(NativeMethods.OSVERSIONINFOEX))

                            If NativeMethods.GetVersionEx(osVersionInfo) Then
                                ' Major and minor come from Environment.OSVersion rather than from
                                ' the structure just filled. Only the product type, suite mask and
                                ' service pack numbers are taken from GetVersionEx.
                                Dim majorVersion As Integer = osVersion.Version.Major
                                Dim minorVersion As Integer = osVersion.Version.Minor
                                Dim productType As Byte = osVersionInfo.wProductType
                                Dim suiteMask As Short = osVersionInfo.wSuiteMask

                                ' Product type 1 maps to Workstation and type 3 to a server label
                                ' chosen by bit 2 of the suite mask. Any other product type leaves
                                ' the result empty.
                                If majorVersion = 4 Then
                                    If productType = 1 Then
                                        ' Windows NT 4.0 Workstation
                                        EditionValue = "Workstation"
                                    ElseIf productType = 3 Then
                                        If (suiteMask And 2) <> 0 Then
                                            ' Windows NT 4.0 Server Enterprise
                                            EditionValue = "Enterprise Server"
                                        Else
                                            ' Windows NT 4.0 Server
                                            EditionValue = "Standard Server"
                                        End If
                                    End If
                                ElseIf majorVersion = 5 Then
                                    ' Major 5 workstation systems first test the
                                    ' VER_SUITE_PERSONAL bit. Without that bit, a nonzero result
                                    ' from GetSystemMetrics(86) selects the tablet label over Pro.
                                    If productType = 1 Then
                                        If (suiteMask And VER_SUITE_PERSONAL) <> 0 Then
                                            ' Windows XP Home Edition
                                            EditionValue = "Home"
                                        Else
                                            Dim NonZero = SafeNativeMethods.GetSystemMetrics(86)
                                            If NonZero = 0 Then
                                                ' Windows XP / Windows 2000 Professional
                                                EditionValue = "Pro"
                                            Else
                                                EditionValue = "Tablet Edition"
                                            End If
                                        End If
                                    ElseIf productType = 3 Then
                                        ' Minor 0 and the other minors run the same suite tests
                                        ' (the datacenter bit, then bit 2) but produce differently
                                        ' worded labels. For example, a mask with only bit 2 set
                                        ' gives "Advanced Server" at 5.0 and "Enterprise" at 5.2.
                                        If minorVersion = 0 Then
                                            If (suiteMask And VER_SUITE_DATACENTER) <> 0 Then
                                                ' Windows 2000 DataCenter Server
                                                EditionValue = "Datacenter Server"
                                            ElseIf (suiteMask And 2) <> 0 Then
                                                ' Windows 2000 Advanced Server
                                                EditionValue = "Advanced Server"
                                            Else
                                                ' Windows 2000 Server
                                                EditionValue = "Server"
                                            End If
                                        Else
                                            If (suiteMask And VER_SUITE_DATACENTER) <> 0 Then
                                                ' Windows Server 2003 DataCenter Edition
                                                EditionValue = "Datacenter"
                                            ElseIf (suiteMask And 2) <> 0 Then
                                                ' Windows Server 2003 Enterprise Edition
                                                EditionValue = "Enterprise"
                                            Else
                                                ' Windows Server 2003 Standard Edition
                                                EditionValue = "Standard"
                                            End If
                                        End If
                                    End If
                                ElseIf majorVersion = 6 Then
                                    ' GetProductInfo is passed the service pack numbers from the
                                    ' earlier GetVersionEx call and returns a product code through
                                    ' ed. Any major version other than 4, 5 or 6 skips all
                                    ' branches and leaves the edition empty.
                                    Dim ed As Integer
                                    If NativeMethods.GetProductInfo(majorVersion, minorVersion, osVersionInfo.wServicePackMajor, osVersionInfo.wServicePackMinor, ed) Then

                                        ' Only the listed codes produce a label: ed = 48 gives
                                        ' "Pro" and ed = 0 gives "Unknown product". Codes without
                                        ' a label leave EditionValue empty.
                                        Select Case (ed)
                                            Case 4
                                                EditionValue = "Enterprise"

                                            Case PRODUCT_ENTERPRISE_SERVER
                                                EditionValue = "Enterprise Server"

                                            Case 2
                                                EditionValue = "Home Basic"

                                            Case 3
                                                EditionValue = "Home Premium"

                                            Case 48
                                                EditionValue = "Pro"

                                            Case 0
                                                EditionValue = "Unknown product"

                                            Case 1
                                                EditionValue = "Ultimate"

                                            Case 5
                                            Case 6
                                            Case 7
                                            Case 8
                                            Case 9
                                        End Select
                                    End If
                                End If
                            End If

                            ' The result is stored before returning, so the cache holds exactly
                            ' what this first call computed.
                            s_Edition = EditionValue
                            Return EditionValue
                        End Get
                    End Property

                    ''' <summary>
                    ''' The service pack installed.
                    ''' </summary>
                    Public Shared ReadOnly Property ServicePack() As String
                        Get
                            ' Not cached: each read calls GetVersionEx again and returns the
                            ' szCSDVersion text, or an empty string if the call fails.
                            Dim ServicePackValue As String = String.Empty
                            ' Get service pack details.
                            Dim osVersionInfo As NativeMethods.OSVERSIONINFOEX = New NativeMethods.OSVERSIONINFOEX
                            osVersionInfo.dwOSVersionInfoSize = Marshal.SizeOf(GetType(NativeMethods.OSVERSIONINFOEX))
                            If NativeMethods.GetVersionEx(osVersionInfo) Then
                                ServicePackValue = osVersionInfo.szCSDVersion
                            End If
                            Return ServicePackValue
                        End Get
                    End Property

                    ''' <summary>
                    ''' The product version of Microsoft Windows.
                    ''' </summary>
                    Public Shared ReadOnly Property Version() As Version
                        Get
                            ' Combines four separately computed parts, so MajorVersion and
                            ' MinorVersion each read the registry again on every call.
                            Return New Version(MajorVersion, MinorVersion, BuildVersion, RevisionVersion)
                        End Get
                    End Property

                    Public Shared ReadOnly Property VersionString As String
                        Get
                            ' Example: a CurrentVersion of "6.1", a CurrentBuildNumber of "7601"
                            ' and a revision of 0 give "6.1.7601.0".
                            Return Version.ToString()
                        End Get
                    End Property

                    ''' <summary>
                    ''' The major version of Microsoft Windows.
                    ''' </summary>
                    Public Shared ReadOnly Property MajorVersion() As Integer
                        Get
                            ' On Windows 10 the answer is fixed at 10 and the registry is not
                            ' read.
                            If IsWindows10() Then Return 10


                            ' The part of the CurrentVersion text before the first dot becomes the
                            ' major number, so "6.3" gives 6. A missing or empty value falls back
                            ' to Environment.OSVersion.
                            Dim WinVersion As String = RegistryRead("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion", "CurrentVersion", "")
                            If Not String.IsNullOrEmpty(WinVersion) Then
                                Dim aWin As String() = WinVersion.Split("."c)
                                ' Integer.Parse throws if the text before the dot is not a number.
                                Return Integer.Parse(aWin(0))
                            Else
                                'fail Safe
                                Return Environment.OSVersion.Version.Major
                            End If
                        End Get
                    End Property

                    ''' <summary>
                    ''' The minor version of Microsoft Windows.
                    ''' </summary>
                    Public Shared ReadOnly Property MinorVersion() As Integer
                        Get
                            ' Fixed at 0 on Windows 10, which pairs with MajorVersion's 10.
                            If IsWindows10() Then Return 0


                            Dim WinVersion As String = RegistryRead("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion", "CurrentVersion", "")
                            If Not String.IsNullOrEmpty(WinVersion) Then
                                Dim aWin As String() = WinVersion.Split("."c)
                                ' Takes the part after the first dot, so "6.3" gives 3. A value
                                ' with no dot has no second element, and indexing it throws.
                                Return Integer.Parse(aWin(1))
                            Else
                                'fail Safe
                                Return Environment.OSVersion.Version.Minor
                            End If
                        End Get
                    End Property

                    ''' <summary>
                    ''' The build version of Microsoft Windows.
                    '''
                    ''' LINK :
                    '''     http://www.microsoft.com/en-us/download/confirmation.aspx?id=30746
                    '''     Windows Update Agent 1.5 - 6.1.7600.16385 (before install Windows 7 SP1)
                    '''     Windows Update Agent 1.7 - 6.1.7600.16582 
                    '''     Windows Update Agent 7.5 - 6.3.9600.16394 (oKEY ON Win 10 JUL 2015)
                    '''     Windows Update Agent 7.6.9600.16428 - Request Failure (till date NOT Updated)
                    '''
                    ''' </summary>
                    Public Shared ReadOnly Property BuildVersion() As Integer
                        Get
                            ' Parses CurrentBuildNumber. A missing value reads as build 0 through
                            ' the "0" default, while non-numeric text makes Integer.Parse throw.
                            ' Unlike the other parts, the build is not overridden on Windows 10.
                            Return Integer.Parse(RegistryRead("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion", "CurrentBuildNumber", "0"))
                        End Get
                    End Property

                    ''' <summary>
                    ''' The revision version of Microsoft Windows.
                    ''' </summary>
                    Public Shared ReadOnly Property RevisionVersion() As Integer
                        Get
                            ' Zero on Windows 10; otherwise the revision reported by
                            ' Environment.OSVersion.
                            If IsWindows10() Then Return 0
                            Return Environment.OSVersion.Version.Revision
                        End Get
                    End Property

                End Class

            End Class

            ''' <summary>
            ''' Center is 0 and the four corners follow, so a stored integer outside 0 to 4 has no
            ''' named member.
            ''' </summary>
            Public Enum eFormCursor_LOC As Integer    ' 0 - 4
                Center = 0
                [TopLeft] = 1
                [TopRight] = 2
                BottomLeft = 3
                [BottomRight] = 4
            End Enum

        End Class

        Partial Public NotInheritable Class Versions
            ''' <summary>
            ''' Is this application current running on a 64bit operating system.
            ''' </summary>
            ''' <returns>bool</returns>
            ''' <remarks></remarks>
            Public Shared Function Is64Bit() As Boolean
                ' Reports the operating system's bitness, not the process's, so a 32-bit process
                ' on 64-bit Windows still gets True.
                Return Environment.Is64BitOperatingSystem
            End Function
            '
            ''' <summary>
            ''' Is this application current running on a 32bit operating system.
            ''' </summary>
            ''' <returns>bool</returns>
            ''' <remarks></remarks>
            Public Shared Function Is32Bit() As Boolean
                ' The exact complement of Is64Bit.
                Return Not Environment.Is64BitOperatingSystem
            End Function
            '
            ''' <summary>
            ''' .NET CLR Version (af.9.9164, which is..)
            ''' </summary>
            ''' <returns></returns>
            ''' <remarks></remarks>
            Public Shared Function NetDesc() As String
                ' Version.ToString renders the CLR version as dot-separated numbers.
                Return Environment.Version.ToString
            End Function
            '
            ''' <summary>
            ''' .NET CLR Version (af.9.9164, which is..)
            ''' </summary>
            ''' <returns></returns>
            ''' <remarks></remarks>
            Public Shared Function Net() As System.Version
                Return Environment.Version
            End Function
            '

            '
            ''' <summary>
            ''' Version of the Operating system.
            ''' </summary>
            ''' <value></value>
            ''' <returns>System.Version</returns>
            ''' <remarks></remarks>
            Public Shared ReadOnly Property OSVersion As System.Version
                Get
                    ' My.Computer.Info.OSVersion is a dotted string that the Version constructor
                    ' parses; text not in major.minor[.build[.revision]] form makes it throw.
                    Return New Version(My.Computer.Info.OSVersion)
                End Get
            End Property
            '
            ''' <summary>
            ''' Full Name of the Operating system (Windows 7 Ultimate).
            ''' </summary>
            ''' <returns></returns>
            ''' <remarks></remarks>
            Public Shared Function OSFullName() As String
                Return My.Computer.Info.OSFullName
            End Function
            '
            ''' <summary>
            ''' When deployed by  Click Once the WinPlatorm returns Win32NT not the actual version information.
            '''
            ''' This is by design. During Click-Once installation the minimum of Requirement is only set to Win2K32bit
            ''' Even thou, setup should have ensured that Seven is installed, the OSPlatform will be win2K32bit.
            '''
            '''	Link :
            '''			Link : http://www.dotnetperls.com/os-platform   vb.net determine operating system with Platform
            '''         My.Computer.Info.OSPlatfom
            '''
            ''' </summary>
            ''' <returns></returns>
            ''' <remarks></remarks>
            Public Shared Function OSPlatform() As String
                ' Returns the platform name as text, such as "Win32NT".
                Return My.Computer.Info.OSPlatform
            End Function
            '
            ''' <summary>
            ''' Version of the Windows (6.1.501.300). (Windows Seven 64 Bit Ultimate (6.1.65535.16387))
            ''' </summary>
            ''' <returns></returns>
            ''' <remarks></remarks>
            Public Shared ReadOnly Property Win() As System.Version
                Get
                    ' Taken straight from the runtime, unlike Systems.Win.Versions.Version, which
                    ' uses the registry and the Windows 10 check, so the two values can differ.
                    Return Environment.OSVersion.Version
                End Get
            End Property

            Public Shared ReadOnly Property WinMajor() As Integer
                Get
                    Return Environment.OSVersion.Version.Major
                End Get
            End Property
            '
            ''' <summary>
            ''' Description of the Windows (Windows Seven 64 Bit Ultimate (6.1.65535.16387))
            ''' </summary>
            ''' <returns></returns>
            ''' <remarks>
            ''' </remarks>
            Public Shared Function WinDesc() As String
                ' Builds "<name> <edition>, <bits> (SP <service pack>)". The bitness part is
                ' dropped when the name contains "unknown" in any letter case, and the service
                ' pack part is dropped when ServicePack is empty.
                Dim sDesc As String = Systems.Win.Versions.Name
                ' IIf evaluates all of its arguments, so ServicePack is queried twice here.
                ' Example: name "Windows 7", edition "Ultimate", a 64-bit OS and service pack
                ' "Service Pack 1" give "Windows 7 Ultimate, 64 Bit (SP Service Pack 1)".
                sDesc = sDesc + " " + Systems.Win.Versions.Edition + IIf(sDesc.ToLower.Contains("Unknown".ToLower), "", ", " + IIf(Is64Bit, "64 Bit", "32 Bit")) + IIf(Systems.Win.Versions.ServicePack.Length > 0, " (SP " + Systems.Win.Versions.ServicePack + ")", "")
                Return sDesc
            End Function
            '
            Public Shared Function IsWin7OrLater() As Boolean
                Dim winVersion As Version
                winVersion = Environment.OSVersion.Version
                ' True for any major above 6, or for major 6 with a minor of at least 1: 6.0 gives
                ' False, while 6.1 and 10.0 give True.
                Return ((winVersion.Major > 6) OrElse ((winVersion.Major = 6) AndAlso (winVersion.Minor > 0)))
            End Function
            '
            Public Shared ReadOnly Property IsVistaOrLater() As Boolean
                Get
                    ' True for major 6 and above, so 5.1 gives False and 6.0 gives True.
                    Return Not (Environment.OSVersion.Version.Major < 6)
                End Get
            End Property
            '
            Public Shared ReadOnly Property IsWindows10() As Boolean
                Get
                    ' Delegates to the same check the Systems.Win.Versions properties use, so both
                    ' classes agree on what counts as Windows 10.
                    Return Systems.Win.Versions.IsWindows10()
                End Get
            End Property
            '
            Public Shared Function IsAccessIstalled() As Boolean
                ' Runs the whole Access lookup, including the WMI and file queries, only to test
                ' the result for Nothing.
                Return (Not Access() Is Nothing)
            End Function
            ''' <summary>
            ''' Returns the Highest Version of MS Access Installed.
            ''' </summary>
            ''' <returns>System.Version</returns>
            ''' <remarks></remarks>
            Public Shared Function Access() As Version
                ' Non-NT platforms return Nothing before any WMI or COM object is created.
                If Environment.OSVersion.Platform <> PlatformID.Win32NT Then Return Nothing ' no WMI registry provider, no MS Access
                ' A late-bound WMI registry provider in the root\default namespace; its
                ' GetStringValue writes the value it reads into its last argument.
                Dim oShell As Object = GetObject("winmgmts:{impersonationLevel=impersonate}//./root/default:StdRegProv")
                Dim oFs As Object = CreateObject("Scripting.FileSystemObject")
                Dim strKeyPath As String = "Software\Microsoft\Windows\CurrentVersion\App Paths"
                Dim sSubKEY As String = "MSACCESS.EXE"        ' C:\Program Files (x86)\Microsoft Office\Office14\MSACC.EXE
                ' -- Access Exe File
                Dim sAccessExeFile As String = ""
                '
                oShell.GetStringValue(&H80000002, strKeyPath & "\" & sSubKEY, "", sAccessExeFile)
                '
                ' Document File Version of EXE File
                Dim sVer As String
                sVer = ""
                ' FileSystemObject.GetFileVersion returns the file's version resource as text, and
                ' an empty result leaves Access as Nothing.
                sVer = oFs.GetFileVersion(sAccessExeFile)
                '
                Access = Nothing
                ' New Version parses text such as "14.0.6106.5000" into its four parts.
                If sVer.Length > 0 Then Access = New Version(sVer)
                '
                ' clean UP
                oFs = Nothing
                oShell = Nothing

            End Function
            ' -TEST-  Microsoft Access 32 bit .msi == 14.0.6106.5000 Span_SP     &&  &&     14.0.5113.5000 OUTLOOK.EXE
            ' -TEST-  Microsoft Access 32 bit .msi == 14.0.6106.5000 Span_SP     &&           14.0.5113.5000 OUTLOOK.EXE
            ' -TEST-  Microsoft Access 64 bit .msi == 14.0.6029.1000 suns_sp     &&           14.0.5128.5001 OUTLOOK.EXE
            '
            Public Shared Function IsAccess64Bit() As Boolean
                ' Starts as False, so a 32-bit OS or a missing Access install exits with False.
                IsAccess64Bit = False
                If Is32Bit() Then Exit Function

                Dim sKeyPath As String = "Software\Microsoft\Windows\CurrentVersion\App Paths"
                sKeyPath = "Software\Microsoft\Windows\CurrentVersion\Uninstall\"       ' for Access installed from CD
                ' IsAccessIstalled and AccessMajor each run Access() again, so one call here
                ' queries WMI twice.
                If Not IsAccessIstalled() Then Exit Function
                ' The key path is built from AccessMajor, so it follows whatever major version
                ' Access() detected.
                sKeyPath = "Software\Microsoft\Office\" & AccessMajor.ToString & AddBs(".0") + "Outlook"
                ' The Bitness value must equal "x64" for True; a missing value falls back to "NA"
                ' and therefore gives False.
                Dim sKyVal As String = "Bitness"          'Returns of 32 or 64 YES : OUTLOOK.EXE 14.0.4763.1000 Bit 32
                '
                IsAccess64Bit = My.Computer.Registry.GetValue(AddBs("HKEY_LOCAL_MACHINE") & sKeyPath, sKyVal, "NA") = "x64"
                '
            End Function
            '
            Public Shared ReadOnly Property AccessMajor() As Integer
                Get
                    ' Precondition: Access must be installed, because reading Major from a Nothing
                    ' result throws; IsAccess64Bit checks the install before reading this.
                    Return Versions.Access.Major
                End Get
            End Property
            '
            Public Shared Function AccessDesc() As String
                Dim Ver As Version = Access()
                '
                Dim sVer As String = ""
                ' A Nothing version leaves sVer empty, and the function then returns "".
                If Ver Is Nothing = False Then sVer = Ver.ToString
                If sVer.Length > 0 Then
                    '
                    Dim sMajor As String = sVer
                    ' The text before the first dot is the major number, so "14.0.6106.5000" gives
                    ' "14".
                    sMajor = sVer.Substring(0, sVer.IndexOf("."))
                    If sMajor.Length > 0 Then
                        '
                        Select Case sMajor
                            Case "7"
                                sVer = "95"
                            Case "8"
                                sVer = "97"
                            Case "9"
                                sVer = "2000"
                            Case "10"
                                sVer = "XP"
                            Case "11"
                                sVer = "2003"
                            Case "12"
                                sVer = "2007"
                            Case "14"
                                sVer = "2010"
                            Case "15"
                                sVer = "2013"
                        End Select

                        ' Example: "14.0.6106.5000" on a system where IsAccess64Bit is True yields
                        ' "Access 2010, 64Bit".
                        sVer = "Access " + sVer + IIf(IsAccess64Bit(), ", 64Bit", ", 32Bit")
                    End If
                End If
                Return sVer
            End Function
            '
            Public Shared Function Mine() As System.Version
                Return My.Application.Info.Version
            End Function
            '
            Public Shared Function MineDesc() As String
                Return My.Application.Info.AssemblyName.ToString & " v " & My.Application.Info.Version.ToString
            End Function
            '
            Public Shared Function Framework() As System.Version
                'any dll in Home directory
                Dim Asm As Assembly = System.Reflection.Assembly.LoadFrom(HisabSys.SystemData.Master.FrameworkName)
                ' LoadFrom loads the assembly at the FrameworkName path into the process only to
                ' read its name, and it throws if the file does not exist.
                Dim FrameworkVer As Version = Asm.GetName().Version
                Return FrameworkVer
            End Function
            '
            Public Shared Function FrameworkDesc() As String
                ' Calls Framework again, so the assembly is loaded once more on each call.
                Return HisabSys.SystemData.Master.FrameworkName & " v " & Framework.ToString
            End Function
            '
            Public Shared Function GetVersion(ByVal cAssemblyFileNm As String) As System.Version
                '
                '
                GetVersion = Nothing
                ' Returns Nothing for a name that ModuleSystem.IsEmpty judges empty or for a path
                ' that does not exist, so callers must handle Nothing.
                If ModuleSystem.IsEmpty(cAssemblyFileNm) = False Then
                    If System.IO.File.Exists(cAssemblyFileNm) Then


                        ' Unlike the ReflectionOnlyLoadFrom used below, LoadFrom loads the
                        ' assembly into the current domain for execution.
                        Dim Asm As Assembly = System.Reflection.Assembly.LoadFrom(cAssemblyFileNm)
                        Dim UsingVer As Version = Asm.GetName().Version

                        GetVersion = UsingVer
                    End If
                End If
            End Function
            '
            Public Shared Function HisabSAP() As Version
                'any dll in Home directory
                If System.IO.File.Exists(HisabSys.SystemData.Master.HisabHome & "HisabSAP.dll") Then
                    ' HisabHome is joined directly to the file name, so it must end with a path
                    ' separator for the Exists check and the load to find the file;
                    ' ReflectionOnlyLoadFrom reads metadata without letting code run.
                    Dim Asm As Assembly = System.Reflection.Assembly.ReflectionOnlyLoadFrom(HisabSys.SystemData.Master.HisabHome & "HisabSAP.dll")
                    Dim UsingVer As Version = Asm.GetName().Version
                    Return UsingVer
                Else
                    '? but that Zero simply means not installed !
                    Return New Version(0, 0, 0, 100)        ' stird - server version must be greater than one becaue that is my copy
                End If
            End Function

            '
            Public Shared Function AnyDll(ByVal dllName As String) As Version
                'any dll in Home directory
                If System.IO.File.Exists(HisabSys.SystemData.Master.HisabHome & dllName) Then
                    Dim Asm As Assembly = System.Reflection.Assembly.ReflectionOnlyLoadFrom(HisabSys.SystemData.Master.HisabHome & dllName)
                    Dim UsingVer As Version = Asm.GetName().Version
                    Return UsingVer
                Else
                    '? but that Zero simply means not installed !
                    Return New Version(0, 0, 0, 100)        ' stird - server version must be greater than one becaue that is my copy
                End If
            End Function

        End Class
    End Class

End Namespace
