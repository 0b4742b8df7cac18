' Stand-in for the WMI provider behind System.Management: builds the Win32_* instances the
' program asks for from Linux sources (/proc/cpuinfo, /sys/class/dmi/id, /sys/block,
' /dev/disk/by-uuid, /etc/machine-id, the network interfaces, CUPS's printers). A value that
' cannot be read is Nothing, as an empty WMI property is.
Imports System.IO
Imports System.Net.NetworkInformation

Namespace System.Management

    Friend Module MachineInfo

        Private Function ReadText(ByVal path As String) As String
            Try
                If File.Exists(path) Then
                    Dim s As String = File.ReadAllText(path).Trim()
                    If s.Length > 0 Then Return s
                End If
            Catch
            End Try
            Return Nothing
        End Function

        Private Function Dmi(ByVal name As String) As String
            Return ReadText("/sys/class/dmi/id/" & name)
        End Function

        Private Function MachineId() As String
            Dim id As String = ReadText("/etc/machine-id")
            If id Is Nothing Then id = ReadText("/var/lib/dbus/machine-id")
            Return If(id Is Nothing, Nothing, id.ToUpperInvariant())
        End Function

        ''' <summary>First processor block of /proc/cpuinfo as name/value pairs.</summary>
        Private Function CpuInfo() As Dictionary(Of String, String)
            Dim d As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim text As String = ReadText("/proc/cpuinfo")
            If text Is Nothing Then Return d
            For Each line As String In text.Split(ControlChars.Lf)
                Dim c As Integer = line.IndexOf(":"c)
                If line.Trim().Length = 0 AndAlso d.Count > 0 Then Exit For
                If c > 0 Then
                    Dim k As String = line.Substring(0, c).Trim()
                    If Not d.ContainsKey(k) Then d(k) = line.Substring(c + 1).Trim()
                End If
            Next
            Return d
        End Function

        ''' <summary>
        ''' ProcessorId as Windows shows it: the CPUID leaf 1 EDX feature word then the EAX
        ''' signature, both rebuilt from the family/model/stepping and flags in /proc/cpuinfo.
        ''' </summary>
        Private Function ProcessorId(ByVal cpu As Dictionary(Of String, String)) As String
            If Not cpu.ContainsKey("cpu family") OrElse Not cpu.ContainsKey("model") Then Return Nothing
            Dim family As Integer = CInt(cpu("cpu family"))
            Dim model As Integer = CInt(cpu("model"))
            Dim stepping As Integer = If(cpu.ContainsKey("stepping"), CInt(Val(cpu("stepping"))), 0)
            Dim baseFamily As Integer = Math.Min(family, 15)
            Dim extFamily As Integer = family - baseFamily
            Dim baseModel As Integer = model And &HF
            Dim extModel As Integer = If(baseFamily = 6 OrElse baseFamily = 15, (model >> 4) And &HF, 0)
            Dim eax As UInteger = CUInt(stepping And &HF) Or CUInt(baseModel << 4) Or CUInt(baseFamily << 8) Or
                                  CUInt(extModel << 16) Or CUInt((extFamily And &HFF) << 20)
            Dim bits() As String = {"fpu", "vme", "de", "pse", "tsc", "msr", "pae", "mce", "cx8", "apic", "",
                                    "sep", "mtrr", "pge", "mca", "cmov", "pat", "pse36", "pn", "clflush", "",
                                    "dts", "acpi", "mmx", "fxsr", "sse", "sse2", "ss", "ht", "tm", "ia64", "pbe"}
            Dim flags As New HashSet(Of String)(If(cpu.ContainsKey("flags"), cpu("flags"), "").Split(" "c))
            Dim edx As UInteger = 0
            For i As Integer = 0 To 31
                If bits(i).Length > 0 AndAlso flags.Contains(bits(i)) Then edx = edx Or (1UI << i)
            Next
            Return edx.ToString("X8") & eax.ToString("X8")
        End Function

        Private Function MaxClockMHz(ByVal cpu As Dictionary(Of String, String)) As Object
            Dim khz As String = ReadText("/sys/devices/system/cpu/cpu0/cpufreq/cpuinfo_max_freq")
            If khz IsNot Nothing Then Return CUInt(CLng(khz) \ 1000)
            If cpu.ContainsKey("cpu MHz") Then Return CUInt(Math.Round(Val(cpu("cpu MHz"))))
            Return Nothing
        End Function

        ''' <summary>bios_date (MM/DD/YYYY) as a WMI datetime, yyyymmdd000000.000000+000.</summary>
        Private Function BiosDate() As String
            Dim d As String = Dmi("bios_date")
            If d Is Nothing Then Return Nothing
            Dim p() As String = d.Split("/"c)
            If p.Length <> 3 Then Return d
            Return p(2) & p(0).PadLeft(2, "0"c) & p(1).PadLeft(2, "0"c) & "000000.000000+000"
        End Function

        Private Function FirstOf(ParamArray values() As String) As String
            For Each v As String In values
                If v IsNot Nothing Then Return v
            Next
            Return Nothing
        End Function

        ''' <summary>Whole disk holding the root filesystem, else the first real disk in /sys/block.</summary>
        Private Function RootDiskName() As String
            Try
                Dim dirs = Directory.GetDirectories("/sys/block").Select(Function(x) Path.GetFileName(x)).
                    Where(Function(n) Not (n.StartsWith("loop") OrElse n.StartsWith("ram") OrElse n.StartsWith("zram") OrElse n.StartsWith("dm-") OrElse n.StartsWith("sr"))).
                    OrderBy(Function(n) n).ToList()
                Dim dev As String = RootDevice()
                If dev IsNot Nothing Then
                    For Each n As String In dirs
                        If dev.StartsWith(n) Then Return n
                    Next
                End If
                Return dirs.FirstOrDefault()
            Catch
                Return Nothing
            End Try
        End Function

        ''' <summary>Device name (e.g. sda2) mounted on "/", from /proc/self/mounts.</summary>
        Private Function RootDevice() As String
            Dim m As String = ReadText("/proc/self/mounts")
            If m Is Nothing Then Return Nothing
            For Each line As String In m.Split(ControlChars.Lf)
                Dim f() As String = line.Split(" "c)
                If f.Length > 1 AndAlso f(1) = "/" AndAlso f(0).StartsWith("/dev/") Then
                    Try
                        Return Path.GetFileName(ResolveLink(f(0)))
                    Catch
                        Return Path.GetFileName(f(0))
                    End Try
                End If
            Next
            Return Nothing
        End Function

        Private Function ResolveLink(ByVal p As String) As String
            Dim full As String = p
            For i As Integer = 1 To 8
                Dim target As String = Mono_ReadLink(full)
                If target Is Nothing Then Exit For
                full = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(full), target))
            Next
            Return full
        End Function

        Private Declare Function readlink Lib "libc" (ByVal path As String, ByVal buf As Byte(), ByVal size As IntPtr) As IntPtr

        Private Function Mono_ReadLink(ByVal p As String) As String
            Try
                Dim buf(4095) As Byte
                Dim n As Long = readlink(p, buf, New IntPtr(buf.Length)).ToInt64()
                If n <= 0 Then Return Nothing
                Return System.Text.Encoding.UTF8.GetString(buf, 0, CInt(n))
            Catch
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Volume serial of drive "C:" (the root filesystem): the first 8 hex digits of its UUID
        ''' from /dev/disk/by-uuid, else of the machine id.
        ''' </summary>
        Private Function VolumeSerial() As String
            Dim dev As String = RootDevice()
            If dev IsNot Nothing AndAlso Directory.Exists("/dev/disk/by-uuid") Then
                For Each l As String In Directory.GetFileSystemEntries("/dev/disk/by-uuid")
                    If Path.GetFileName(ResolveLink(l)) = dev Then
                        Dim hex As String = Path.GetFileName(l).Replace("-", "").ToUpperInvariant()
                        If hex.Length >= 8 Then Return hex.Substring(0, 8)
                    End If
                Next
            End If
            Dim id As String = MachineId()
            Return If(id Is Nothing OrElse id.Length < 8, Nothing, id.Substring(0, 8))
        End Function

        Private Function VideoDriver() As String
            Dim link As String = "/sys/class/drm/card0/device/driver"
            If Not Directory.Exists(link) Then Return Nothing
            Return Path.GetFileName(ResolveLink(link))
        End Function

        Private Function Pairs(ParamArray nv() As Object) As List(Of KeyValuePair(Of String, Object))
            Dim l As New List(Of KeyValuePair(Of String, Object))
            For i As Integer = 0 To nv.Length - 2 Step 2
                l.Add(New KeyValuePair(Of String, Object)(CStr(nv(i)), nv(i + 1)))
            Next
            Return l
        End Function

        ''' <summary>The instances of one Win32 class; an unknown class gives "Invalid class".</summary>
        Friend Function Instances(ByVal wmiClass As String) As List(Of ManagementObject)
            Dim cls As String = If(wmiClass, "").Trim()
            Dim list As New List(Of ManagementObject)
            Select Case cls.ToLowerInvariant()
                Case "win32_processor"
                    Dim cpu = CpuInfo()
                    ' Only one processor instance is built here, whatever the socket count, while
                    ' WMI on Windows gives one Win32_Processor instance per physical processor.
                    list.Add(New ManagementObject(cls, Pairs(
                        "DeviceID", "CPU0",
                        "ProcessorId", ProcessorId(cpu),
                        "UniqueId", Nothing,
                        "Name", If(cpu.ContainsKey("model name"), cpu("model name"), Nothing),
                        "Manufacturer", If(cpu.ContainsKey("vendor_id"), cpu("vendor_id"), Nothing),
                        "MaxClockSpeed", MaxClockMHz(cpu))))
                Case "win32_bios"
                    list.Add(New ManagementObject(cls, Pairs(
                        "SerialNumber", FirstOf(Dmi("product_serial"), Dmi("product_uuid"), MachineId()),
                        "Manufacturer", Dmi("bios_vendor"),
                        "SMBIOSBIOSVersion", Dmi("bios_version"),
                        "Version", Dmi("bios_version"),
                        "IdentificationCode", Nothing,
                        "ReleaseDate", BiosDate())))
                Case "win32_baseboard"
                    list.Add(New ManagementObject(cls, Pairs(
                        "SerialNumber", FirstOf(Dmi("board_serial"), Dmi("product_uuid"), MachineId()),
                        "Manufacturer", Dmi("board_vendor"),
                        "Product", Dmi("board_name"),
                        "Model", Nothing,
                        "Name", "Base Board")))
                Case "win32_diskdrive"
                    Dim disk As String = RootDiskName()
                    If disk IsNot Nothing Then
                        ' At most one disk is listed here, named as in /sys/block (such as sda),
                        ' while WMI on Windows lists every physical drive with a DeviceID such as
                        ' \\.\PHYSICALDRIVE0; Signature and TotalHeads always stay Nothing here.
                        list.Add(New ManagementObject(cls, Pairs(
                            "DeviceID", disk,
                            "Model", ReadText("/sys/block/" & disk & "/device/model"),
                            "Manufacturer", ReadText("/sys/block/" & disk & "/device/vendor"),
                            "SerialNumber", ReadText("/sys/block/" & disk & "/device/serial"),
                            "Signature", Nothing,
                            "TotalHeads", Nothing)))
                    End If
                Case "win32_logicaldisk"
                    ' Only the single drive C: is reported here, mapped to the root filesystem,
                    ' unlike WMI on Windows, which lists every logical disk the system has.
                    list.Add(New ManagementObject(cls, Pairs(
                        "DeviceID", "C:",
                        "VolumeSerialNumber", VolumeSerial())))
                Case "win32_networkadapterconfiguration"
                    Dim nics() As NetworkInterface = {}
                    Try
                        nics = NetworkInterface.GetAllNetworkInterfaces()
                    Catch
                    End Try
                    For Each nic As NetworkInterface In nics
                        If nic.NetworkInterfaceType = NetworkInterfaceType.Loopback Then Continue For
                        Dim mac() As Byte = nic.GetPhysicalAddress().GetAddressBytes()
                        Dim enabled As Boolean = nic.OperationalStatus = OperationalStatus.Up AndAlso
                                                 nic.GetIPProperties().UnicastAddresses.Count > 0
                        list.Add(New ManagementObject(cls, Pairs(
                            "Description", nic.Name,
                            "MACAddress", If(mac.Length = 0, Nothing, String.Join(":", mac.Select(Function(b) b.ToString("X2")))),
                            "IPEnabled", enabled)))
                    Next
                Case "win32_videocontroller"
                    Dim drv As String = VideoDriver()
                    If drv IsNot Nothing Then
                        ' Name holds the kernel driver name of card0 here rather than the adapter
                        ' name WMI on Windows gives, and no other card is listed.
                        list.Add(New ManagementObject(cls, Pairs(
                            "Name", drv,
                            "DriverVersion", ReadText("/sys/module/" & drv & "/version"))))
                    End If
                Case "win32_operatingsystem"
                    ' SerialNumber is the machine id here rather than the Windows product ID, and
                    ' Version comes from Environment.OSVersion, which on Linux gives the running
                    ' kernel's version.
                    list.Add(New ManagementObject(cls, Pairs(
                        "SerialNumber", MachineId(),
                        "Version", Environment.OSVersion.Version.ToString())))
                Case "win32_printer"
                    ' CUPS's printers, as System.Drawing lists them; CUPS has no offline switch as Windows has
                    Dim defaultName As String = New Drawing.Printing.PrinterSettings().PrinterName
                    For Each p As String In Drawing.Printing.PrinterSettings.InstalledPrinters
                        list.Add(New ManagementObject(cls, Pairs("Name", p, "Default", p = defaultName, "WorkOffline", False)))
                    Next
                Case Else
                    Throw New ManagementException("Invalid class")
            End Select
            Return list
        End Function

    End Module

End Namespace
