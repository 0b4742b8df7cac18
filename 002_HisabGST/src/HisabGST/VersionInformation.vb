' Fills the version-information form on load with the machine's IPv4 address, Windows description
' and version, the startup folder, the versions that oLIB.Versions reports for components, and the
' executable's file timestamp. GetIPv4Address resolves the local host name through DNS to get the
' address, and VersionToName turns a Windows version string into a display name.
Imports System.Net
Imports System.Net.Sockets
Imports HisabSys
Namespace HisabGST
Public Class VersionInformation
    Private ReadOnly _ErrorMessage As Exception

    Private Sub VersionInformation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ipAddress As String = ""
        ipAddress = GetIPv4Address()
        '
        txtIpAddress.Text = ipAddress
        txtWindowsVersion.Text = oLIB.Versions.WinDesc() & " " & oLIB.Versions.OSVersion.ToString
        txtHisabHome.Text = Application.StartupPath
        txtHisabEBAversion.Text = oLIB.Versions.MineDesc().ToString
        txtHisabEBAdllVersion.Text = oLIB.Versions.AnyDll("HisabGstES.dll").ToString
        txtHisabSysDllVersion.Text = oLIB.Versions.FrameworkDesc().ToString
        TxtNetFrameWork.Text = oLIB.Versions.NetDesc().ToString
        txtMsOfficeVersion.Text = oLIB.Versions.AccessDesc().ToString

        ' FileDateTime gives the last-modified time of HisabGST.exe in the startup folder.
        txtHisabEBAdate.Text = FileDateTime(Application.StartupPath & "\HisabGST.exe").ToString
    End Sub

    ''' <summary>
    ''' Only exact strings match, so "6.1" gives "Windows 7" while "6.1.7601" gives "Unknown".
    ''' </summary>
    Public Function VersionToName(ByRef sVersion As String) As String
        Dim str1 As String = sVersion
        Select Case str1
            Case "5.1"
                Return "Windows XP"
            Case "5.2"
                Return "Windows 2003 (SERVER)"
            Case "6.0"
                Return "Windows Vista"
            Case "6.1"
                Return "Windows 7"
            Case "6.2"
                Return "Windows 8"
            Case "6.3"
                Return "Windows 8.1"
            Case "10.0"
                Return "Windows 10"
            Case Else
                Return "Unknown"
        End Select
    End Function

    Private Function GetIPv4Address() As String
        ' The result stays empty when the host has no IPv4 address.
        GetIPv4Address = String.Empty
        Dim strHostName As String
        strHostName = System.Net.Dns.GetHostName()
        Dim iphostentry As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(strHostName)

        ' Each IPv4 match overwrites the previous one, so the last IPv4 address in AddressList is
        ' returned.
        For Each ipheal As System.Net.IPAddress In iphostentry.AddressList
            If ipheal.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork Then
                GetIPv4Address = ipheal.ToString()
            End If
        Next

    End Function

End Class
End Namespace
