' Reads machine identifiers from WMI and turns them into numbers and hashes used for licensing.
' GetSerial2 folds processor, C: volume, baseboard and BIOS values plus two Authentication.Master
' strings through GetSumm, and the shared Serial property caches that number for the process.
' SolarMimic then feeds Serial through GetSumm and getMD5Hash to build its unlock key. The
' identifier overloads, the Bios helpers and the Get queries each read WMI properties, and
' FormatingKey groups a key with dashes. HackerScan looks for named windows and device paths and
' raises an access-violation exception when one is found.
Imports System.ServiceProcess
Imports System.Management
Imports System.Security.Cryptography
Imports System.Text

Namespace HisabSys
Public Class SecurityManager

    ' Debuggers

    Private Declare Unicode Function FindWindow Lib "user32.dll" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Long

    ''' <summary>
    ''' Only HackerScan uses this; a failed open returns -1, the invalid handle value.
    ''' </summary>
    Private Declare Unicode Function CreateFile Lib "kernel32.DLL" Alias "CreateFileA" (ByVal lpFileName As String, ByVal dwDesiredAccess As Long, ByVal dwShareMode As Long, ByVal lpSecurityAttributes As String, ByVal dwCreationDisposition As Long, ByVal dwFlagsAndAttributes As Long, ByVal hTemplateFile As Long) As Long
    Private Declare Function CloseHandle Lib "kernel32.DLL" (ByVal hObject As Long) As Long

    'Some constant fields 
    Private Const GENERIC_WRITE As Integer = &H40000000
    Private Const GENERIC_READ As Integer = &H80000000
    Private Const FILE_SHARE_READ As Integer = &H1
    Private Const FILE_SHARE_WRITE As Integer = &H2
    Private Const OPEN_EXISTING As Integer = 3
    Private Const FILE_ATTRIBUTE_NORMAL As Integer = &H80
    ' Importing kernel32.dll to raise our custom exception 
    Public Const EXCEPTION_ACCESS_VIOLATION As Integer = &HC0000005
    Private Declare Sub RaiseException Lib "kernel32.DLL" (ByVal dwExceptionCode As Long, ByVal dwExceptionFlags As Long, ByVal nNumberOfArguments As Long, ByVal lpArguments As Long)


    ''' <summary>
    ''' Walks every instance of wmiClass and returns wmiProperty from the first instance whose
    ''' wmiMustBeTrue property prints as "True" and whose value reads as non-empty. A failed read is
    ''' swallowed and the search moves on, and with no match the result is empty. macId uses this to
    ''' pick an IP-enabled adapter.
    ''' </summary>
    Private Shared Function identifier(ByVal wmiClass As String, ByVal wmiProperty As String, ByVal wmiMustBeTrue As String) As String


        Dim result As String = ""

        Dim mc As System.Management.ManagementClass = New System.Management.ManagementClass(wmiClass)

        Dim moc As System.Management.ManagementObjectCollection = mc.GetInstances()

        For Each mo As System.Management.ManagementObject In moc

            If mo(wmiMustBeTrue).ToString() = "True" Then

                'Only get the first one 

                If result = "" Then

                    Try

                        result = mo(wmiProperty).ToString()

                    Catch
                    End Try

                End If

            End If

        Next

        mc.Dispose()
        Return result

    End Function

    ''' <summary>
    ''' Same search without the filter: the first instance whose property reads as a non-empty
    ''' string wins, and an empty result means none had one.
    ''' </summary>
    Private Shared Function identifier(ByVal wmiClass As String, ByVal wmiProperty As String) As String

        Dim result As String = ""

        Dim mc As System.Management.ManagementClass = New System.Management.ManagementClass(wmiClass)

        Dim moc As System.Management.ManagementObjectCollection = mc.GetInstances()

        For Each mo As System.Management.ManagementObject In moc

            'Only get the first one 

            If result = "" Then

                Try

                    result = mo(wmiProperty).ToString()

                Catch
                End Try

            End If

        Next

        mc.Dispose()
        Return result

    End Function

    ''' <summary>
    ''' Falls back in tiers: UniqueId, then ProcessorId, then Name (or Manufacturer when Name is
    ''' empty) with MaxClockSpeed appended, which happens only in that last tier.
    ''' </summary>
    Private Shared Function cpuId() As String
        Dim retVal As String = identifier("Win32_Processor", "UniqueId")

        If retVal = "" Then
            retVal = identifier("Win32_Processor", "ProcessorId")
            If retVal = "" Then
                retVal = identifier("Win32_Processor", "Name")
                If retVal = "" Then
                    retVal = identifier("Win32_Processor", "Manufacturer")
                End If
                retVal += identifier("Win32_Processor", "MaxClockSpeed")
            End If
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Each part is the first instance's value or empty, so a missing property shortens the string
    ''' instead of failing.
    ''' </summary>
    Private Shared Function biosId() As String

        Return identifier("Win32_BIOS", "Manufacturer") _
            + identifier("Win32_BIOS", "SMBIOSBIOSVersion") _
            + identifier("Win32_BIOS", "IdentificationCode") _
            + identifier("Win32_BIOS", "SerialNumber") _
            + identifier("Win32_BIOS", "ReleaseDate") _
            + identifier("Win32_BIOS", "Version")

    End Function

    Friend Function BiosManufacturer() As String
        Return identifier("Win32_BIOS", "Manufacturer")
    End Function

    Friend Function BiosVersion(Optional ByVal bSM As Boolean = False) As String
        If bSM Then
            Return identifier("Win32_BIOS", "SMBIOSBIOSVersion")
        Else
            Return identifier("Win32_BIOS", "Version")
        End If

    End Function
    Friend Function BiosIdCode() As String
        Return identifier("Win32_BIOS", "IdentificationCode")
    End Function
    Friend Function BiosSerial() As String
        Return identifier("Win32_BIOS", "SerialNumber")
    End Function
    Friend Function BiosReleseDate() As String
        Return identifier("Win32_BIOS", "ReleaseDate")
    End Function


    Private Shared Function diskId() As String

        Return identifier("Win32_DiskDrive", "Model") _
            + identifier("Win32_DiskDrive", "Manufacturer") _
            + identifier("Win32_DiskDrive", "Signature") _
            + identifier("Win32_DiskDrive", "TotalHeads")

    End Function


    Private Shared Function baseId() As String

        Return identifier("Win32_BaseBoard", "Model") _
            + identifier("Win32_BaseBoard", "Manufacturer") _
            + identifier("Win32_BaseBoard", "Name") _
            + identifier("Win32_BaseBoard", "SerialNumber")

    End Function


    Private Shared Function videoId() As String

        Return identifier("Win32_VideoController", "DriverVersion") _
            + identifier("Win32_VideoController", "Name")

    End Function


    Private Shared Function macId() As String

        Return identifier("Win32_NetworkAdapterConfiguration", "MACAddress", "IPEnabled")

    End Function

    ''' <summary>
    ''' Runs wmic through cmd without a window, reads all its output, drops the "UUID" header word
    ''' and returns the remaining text trimmed and uppercased.
    ''' </summary>
    Friend Function GetUUID() As String
        Dim psi = New ProcessStartInfo("cmd", "/c wmic csproduct get UUID")
        psi.RedirectStandardOutput = True
        psi.UseShellExecute = False
        psi.CreateNoWindow = True
        Dim p As Process = New Process
        p.StartInfo = psi
        p.Start()
        Dim list = p.StandardOutput.ReadToEnd.Replace("UUID", String.Empty).Trim.ToUpper()
        Return list
    End Function


    ''' <summary>
    ''' Unlike identifier, each instance overwrites the value, so with several processors the last
    ''' one's id is returned.
    ''' </summary>
    Friend Function GetProcessorId() As String
        Dim strProcessorID As String = String.Empty
        Dim query As SelectQuery = New SelectQuery("Win32_processor")
        Dim search As ManagementObjectSearcher = New ManagementObjectSearcher(query)
        Dim info As ManagementObject
        For Each info In search.Get()
            strProcessorID = info("processorId").ToString()
        Next
        Return strProcessorID
    End Function

    ''' <summary>
    ''' Binds straight to the logical disk whose DeviceID is the letter plus a colon, so "C" gives
    ''' C:, and Get loads its properties before the serial is read.
    ''' </summary>
    Friend Function GetVolumeSerial(Optional ByVal strDriveLetter As String = "C") As String
        Dim disk As ManagementObject = New ManagementObject(String.Format("win32_logicaldisk.deviceid=""{0}:""", strDriveLetter))
        disk.Get()
        Return disk("VolumeSerialNumber").ToString()
    End Function


    ''' <summary>
    ''' As in GetProcessorId, the last baseboard's serial wins.
    ''' </summary>
    Friend Function GetMotherBoardID() As String
        Dim strMotherBoardID As String = String.Empty
        Dim query As SelectQuery = New SelectQuery("Win32_BaseBoard")
        Dim search As ManagementObjectSearcher = New ManagementObjectSearcher(query)
        Dim info As ManagementObject
        For Each info In search.Get()
            strMotherBoardID = info("SerialNumber").ToString()
        Next
        Return strMotherBoardID
    End Function
    'NEW STUFF

    Friend Function GetMACAddress() As String
        ' Keeps the MAC of the first IP-enabled adapter and strips the colons, so a value like
        ' 0A:1B:2C becomes 0A1B2C; the Replace runs on every pass but has no effect once the
        ' colons are gone.
        Dim mc As ManagementClass = New ManagementClass("Win32_NetworkAdapterConfiguration")
        Dim moc As ManagementObjectCollection = mc.GetInstances()
        Dim MacAddress As String = String.Empty
        For Each mo As ManagementObject In moc
            If MacAddress.Equals(String.Empty) Then
                If CType(mo("IPEnabled"), Boolean) Then MacAddress = mo("MacAddress").ToString()
                mo.Dispose()
            End If
            MacAddress = MacAddress.Replace(":", String.Empty)
        Next
        mc.Dispose()
        Return MacAddress
    End Function


    ''' <summary>
    ''' Hashes the ASCII bytes of the text with MD5 and returns 32 lowercase hex digits, two per
    ''' byte; characters outside ASCII are encoded as ? first. Callers uppercase the result before
    ''' comparing.
    ''' </summary>
    Friend Function getMD5Hash(ByVal strToHash As String) As String
        Dim md5Obj As New MD5CryptoServiceProvider()
        Dim bytesToHash() As Byte = System.Text.Encoding.ASCII.GetBytes(strToHash)
        bytesToHash = md5Obj.ComputeHash(bytesToHash)
        Dim strResult As String = ""
        For Each b As Byte In bytesToHash
            strResult += b.ToString("x2")
        Next
        Return strResult
    End Function
    'FOR WINDOWS INSTALL
    Friend Function GetSumm(ByVal mac As String) As Long
        ' Weights each character by its position fakt and doubles the running total each step: a
        ' digit or a letter A to F in either case adds summ plus twice its value times fakt.
        ' Tracing "1A": '1' gives 0 + (0 + 1*2) = 2, then 'A' with fakt 2 gives 2 + (2 + 10*4) =
        ' 44. Other characters, such as colons or letters past F, add nothing but still advance
        ' fakt, and because of the doubling the order of characters matters.
        Dim summ As Long = 0
        Dim fakt As Integer = 1
        For Each c As Char In mac
            If (Char.IsDigit(c)) Then
                summ += (summ + (Int32.Parse(c) * (fakt * 2)))
            ElseIf (Char.IsLetter(c)) Then
                Select Case c.ToString.ToUpper
                    Case "A"
                        summ += (summ + (10 * (fakt * 2)))
                    Case "B"
                        summ += (summ + (11 * (fakt * 2)))
                    Case "C"
                        summ += (summ + (12 * (fakt * 2)))
                    Case "D"
                        summ += (summ + (13 * (fakt * 2)))
                    Case "E"
                        summ += (summ + (14 * (fakt * 2)))
                    Case "F"
                        summ += (summ + (15 * (fakt * 2)))
                End Select
            End If
            fakt += 1
        Next
        Return summ
    End Function
    'alternate serial method
    Private Function GetSerial2() As Long
        ' The six sources are summed separately and then added, so a change in any of them,
        ' including the two Authentication.Master strings, changes Serial and every key derived
        ' from it.
        Dim _ProcID As String = Me.GetProcessorId()
        Dim _VolID As String = Me.GetVolumeSerial("C")
        Dim _MotherBoard As String = Me.GetMotherBoardID()
        Dim _summ As Long = 0
        _summ = (Me.GetSumm(_ProcID))
        _summ = _summ + (Me.GetSumm(_VolID))
        _summ = _summ + (Me.GetSumm(_MotherBoard))
        _summ = _summ + (Me.GetSumm(BiosReleseDate()))
        _summ = _summ + (Me.GetSumm(Authentication.Master.solar_app))
        _summ = _summ + (Me.GetSumm(Authentication.Master.solar_key))
        Return _summ
    End Function
    ''' <summary>
    ''' Computed once and cached in Serial_v for all instances; a computed value of zero or below is
    ''' not kept and is recomputed on the next read.
    ''' </summary>
    Public Shared ReadOnly Property Serial As Long
        Get
            If Serial_v > 0 Then Return Serial_v
            Serial_v = (New SecurityManager()).GetSerial2()
            Return Serial_v
        End Get
    End Property
    Private Shared Serial_v As Long = 0
    Friend Function OsSerial() As String
        Return identifier("Win32_OperatingSystem", "SerialNumber")
    End Function
    ''' <summary>
    ''' Trims and uppercases the key, then groups it with dashes. With b32 the first 32 characters
    ''' go 6-4-4-4-4-4-6, the length of an MD5 hex key; otherwise the first 25 go 5-5-5-5-5.
    ''' Characters past those counts are dropped, and shorter keys come back ungrouped.
    ''' </summary>
    Function FormatingKey(ByVal key As String, Optional ByVal b32 As Boolean = False) As String
        Dim cReturn As String = ""
        Dim xKey As String = key.Trim.ToUpper()
        If b32 Then
            If xKey.Length >= 32 Then
                cReturn = xKey.Substring(0, 6)
                cReturn = cReturn & "-" & xKey.Substring(6, 4)
                cReturn = cReturn & "-" & xKey.Substring(10, 4)
                cReturn = cReturn & "-" & xKey.Substring(14, 4)
                cReturn = cReturn & "-" & xKey.Substring(18, 4)
                cReturn = cReturn & "-" & xKey.Substring(22, 4)
                cReturn = cReturn & "-" & xKey.Substring(26, 6)
            Else
                cReturn = xKey
            End If
        Else
            If xKey.Length >= 25 Then
                cReturn = xKey.Substring(0, 5)
                cReturn = cReturn & "-" & xKey.Substring(5, 5)
                cReturn = cReturn & "-" & xKey.Substring(10, 5)
                cReturn = cReturn & "-" & xKey.Substring(15, 5)
                cReturn = cReturn & "-" & xKey.Substring(20, 5)
            Else
                cReturn = xKey
            End If
        End If
        Return cReturn
    End Function
    ''' <summary>
    ''' Returns the uppercased MD5 of processor id, C: volume serial and baseboard serial joined
    ''' without separators; it is separate from SolarMimic.UnlockKey, which holds the key derived
    ''' from Serial.
    ''' </summary>
    Friend Function UnlockKey() As String
        Dim _ProcID As String = Me.GetProcessorId()
        Dim _VolID As String = Me.GetVolumeSerial("C")
        Dim _MotherBoard As String = Me.GetMotherBoardID()
        UnlockKey = UCase(Me.getMD5Hash(_ProcID & _VolID & _MotherBoard))
    End Function
    Function GetSerial() As Long
        ' Keeps the MAC of the last IP-enabled adapter, colons included, unlike GetMACAddress,
        ' which keeps the first. The loop below repeats GetSumm's arithmetic, where colons add
        ' nothing but advance the weight.
        Dim mc As ManagementClass = New ManagementClass("Win32_NetworkAdapterConfiguration")
        Dim Mac As String = ""
        Dim moc As ManagementObjectCollection = mc.GetInstances()
        For Each mo As ManagementObject In moc
            If mo("IPEnabled") Then
                Mac = mo("MacAddress").ToString()
            End If
        Next
        mc.Dispose()
        Dim summ As Long = 0
        Dim fakt As Integer = 1
        For Each c As Char In Mac
            If (Char.IsDigit(c)) Then
                summ += (summ + (Int32.Parse(c) * (fakt * 2)))
            ElseIf (Char.IsLetter(c)) Then
                Select Case c.ToString.ToUpper
                    Case "A"
                        summ += (summ + (10 * (fakt * 2)))
                    Case "B"
                        summ += (summ + (11 * (fakt * 2)))
                    Case "C"
                        summ += (summ + (12 * (fakt * 2)))
                    Case "D"
                        summ += (summ + (13 * (fakt * 2)))
                    Case "E"
                        summ += (summ + (14 * (fakt * 2)))
                    Case "F"
                        summ += (summ + (15 * (fakt * 2)))
                End Select
            End If
            fakt += 1
        Next
        Return summ
    End Function

    ''' <summary>
    ''' In Visual Basic, / is floating-point division, so this expression is evaluated as a Double
    ''' and rounded when stored in the Long before the exact comparison with key.
    ''' </summary>
    Function CheckKey(ByVal key As Long) As Boolean
        Dim _s1 As Long = Me.GetSerial()
        Dim _s2 As Long = _s1 * _s1 + 53 / _s1 + (113 * (_s1 / 4))
        Return _s2 = key
    End Function

    ''' <summary>
    ''' Looks for top-level windows of two class names, then tries to open two device paths for
    ''' reading and writing. When any of them is found, it raises a native access-violation
    ''' exception, closing an opened handle first; with none present, the method just returns.
    ''' </summary>
    Sub HackerScan()
        Dim rMon As String = "RegmonClass"
        Dim fMon As String = "FileMonClass"
        Dim fileHandle As Long
        Dim result As Long
        Dim lTrue As Boolean = True 'declare that you want to raise the exception
        If lTrue = (FindWindow(rMon, Nothing) <> 0) Then
            RaiseException(EXCEPTION_ACCESS_VIOLATION, 0, 0, 0)
        ElseIf lTrue = (FindWindow(fMon, Nothing) <> 0) Then
            RaiseException(EXCEPTION_ACCESS_VIOLATION, 0, 0, 0)
        End If
        ' The second path is tried only when this open returns the invalid handle value -1.
        fileHandle = CreateFile("\\.\SICE", GENERIC_WRITE Or GENERIC_READ, FILE_SHARE_READ Or FILE_SHARE_WRITE, CStr(0), OPEN_EXISTING, FILE_ATTRIBUTE_NORMAL, 0)
        If fileHandle <> -1 Then
            result = CloseHandle(fileHandle)
            RaiseException(EXCEPTION_ACCESS_VIOLATION, 0, 0, 0)
        Else
            fileHandle = CreateFile("\\.\NTICE", GENERIC_WRITE Or GENERIC_READ, FILE_SHARE_READ Or FILE_SHARE_WRITE, CStr(0), OPEN_EXISTING, FILE_ATTRIBUTE_NORMAL, 0)
            If fileHandle <> -1 Then
                result = CloseHandle(fileHandle)
                'if NTICE was found then raise the exception
                RaiseException(EXCEPTION_ACCESS_VIOLATION, 0, 0, 0)
            End If
        End If

    End Sub


End Class
End Namespace
