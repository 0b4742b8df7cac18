' Shows machine details and any earlier registration values, and on Register saves the entered
' company details to a per-user registry key. After saving, it checks for internet access and, if
' it has it, emails the details in an HTML message. The load handler and the register handler
' share that registry key, so the value names written on save must match the names read on load.
' Local saving always comes first, and a failure there stops the send step.
Imports System
Imports System.Data
Imports System.Windows.Forms
Imports System.Net
Imports System.Net.Sockets
Imports System.Net.NetworkInformation


Namespace HisabGST
Public Class frmRegistration

    Private _ErrorMessage As Exception

    Private Sub frmRegistration_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim sIPAddress As String = ""

        ' Empty when the host has no IPv4 address, which leaves the IP box blank.
        sIPAddress = GetIPv4Address()
        txtComputerName.Text = Net.Dns.GetHostName()
        txtIpAddress.Text = sIPAddress
        txtWindowsVersion.Text = HisabSys.oLIB.Versions.WinDesc() & " " & HisabSys.oLIB.Versions.OSVersion.ToString
        ' This folder is saved as HisabAppPath on registration.
        txtHisabHome.Text = Application.StartupPath

        ' Earlier values are loaded only when the Company value exists; the other values can still
        ' be missing, and a missing one sets its box to Nothing, which a TextBox shows as empty.
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Soldalix", "Company", Nothing) IsNot Nothing Then
            txtCompanyName.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Soldalix", "Company", Nothing)
            txtAddress.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Soldalix", "cAddress", Nothing)
            txtPhone.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Soldalix", "cPhone", Nothing)
            txtEmail.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Soldalix", "cEmail", Nothing)
            txtSerial.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Soldalix", "SerialNo", Nothing)
            txtKey.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Soldalix", "AuKey", Nothing)
            ' The index is stored as a string on save and turned back with CInt here. For example,
            ' "1" selects the second entry, and a missing value gives CInt(Nothing) = 0, the first
            ' entry.
            cboInstallationType.SelectedIndex = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Soldalix", "Server", Nothing))
        End If

    End Sub

    ''' <summary>
    ''' Returns an IPv4 address of this host as text, or an empty string if it has none.
    ''' </summary>
    Private Function GetIPv4Address() As String
        GetIPv4Address = String.Empty
        Dim strHostName As String = Net.Dns.GetHostName()
        Dim iphe As Net.IPHostEntry = Net.Dns.GetHostEntry(strHostName)

        ' The loop does not stop at the first match, so the last IPv4 entry in AddressList is the
        ' one returned.
        For Each ipheal As Net.IPAddress In iphe.AddressList
            If ipheal.AddressFamily = Net.Sockets.AddressFamily.InterNetwork Then
                GetIPv4Address = ipheal.ToString()
            End If
        Next

    End Function

    ''' <summary>
    ''' Checks that the company, address, phone and email boxes are not blank or whitespace, in that
    ''' order. The first empty one gets focus and the handler stops, so nothing is saved until all
    ''' four are filled.
    ''' </summary>
    Private Sub btnRegister_Click(sender As Object, e As EventArgs) Handles btnRegister.Click

        If txtCompanyName.Text.ToString.Trim = "" Then
            MsgBox("Company Name Blank")
            txtCompanyName.Select()
            Exit Sub
        End If

        If txtAddress.Text.ToString.Trim = "" Then
            MsgBox("Address Blank")
            txtAddress.Select()
            Exit Sub
        End If

        If txtPhone.Text.ToString.Trim = "" Then
            MsgBox("Phone Number Blank")
            txtPhone.Select()
            Exit Sub
        End If

        If txtEmail.Text.ToString.Trim = "" Then
            MsgBox("Email Blank")
            txtEmail.Select()
            Exit Sub
        End If

        Try
            ' Any exception while writing these values ends the handler before the connection
            ' check, so nothing is emailed unless the local save succeeded.
            My.Computer.Registry.CurrentUser.CreateSubKey("Soldalix")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Soldalix", "AppName", "SoldalixEBA")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Soldalix", "SoldalixAppPath", txtHisabHome.Text.Trim)
            ' The short date string follows the current culture, so its format varies by machine.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Soldalix", "LastUpdate", Now.ToShortDateString)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Soldalix", "Company", txtCompanyName.Text.ToString.Trim)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Soldalix", "cAddress", txtAddress.Text.ToString.Trim)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Soldalix", "cPhone", txtPhone.Text.ToString.Trim)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Soldalix", "cEmail", txtEmail.Text.ToString.Trim)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Soldalix", "SerialNo", txtSerial.Text.ToString.Trim)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Soldalix", "AuKey", txtKey.Text.ToString.Trim)
            ' If nothing is selected, SelectedIndex is -1, so "-1" is stored, and on the next load
            ' it clears the selection.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Soldalix", "Server", cboInstallationType.SelectedIndex.ToString)
            MessageBox.Show("Local registration completed successfully. Now trying to send registration information")
        Catch ex As Exception
            MsgBox("Registration Failed")
            Exit Sub
        End Try

        If CheckForInternetConnection() Then
            Try
                ' SendMessage catches its own exceptions and shows its own message, so the outer
                ' handler here only sees exceptions raised outside that block.
                SendMessage()
            Catch ex As Exception
                MsgBox("Information send failed")
            End Try
        Else
            MsgBox("Can not connect to internet")
        End If



    End Sub
    ''' <summary>
    ''' Maps a "major.minor" Windows version string to a display name, for example "6.1" to "Windows
    ''' 7"; any string not listed gives "Unknown".
    ''' </summary>
    Function VersionToName(ByRef sVersion As String) As String
        Select Case sVersion
            Case "5.1"
                Return ("Windows XP")
            Case "5.3"
                Return ("Windows 2003 (SERVER)")
            Case "6.0"
                Return ("Windows Vista")
            Case "6.1"
                Return ("Windows 7")
            Case "6.2"
                Return ("Windows 8")
            Case "6.3"
                Return ("Windows 8.1")
            Case "10.0"
                Return ("Windows 10")
            Case Else
                Return ("Unknown")
        End Select
    End Function
    ''' <summary>
    ''' Takes the interface at index 1, the second one in the list, and returns its physical address
    ''' as hexadecimal digits without separators.
    ''' </summary>
    Public Function getMacAddress()
        Dim Mc As NetworkInterface() = NetworkInterface.GetAllNetworkInterfaces
        Return Mc(1).GetPhysicalAddress.ToString
    End Function

    Private Sub SendMessage()
        Try
            ' The mail is sent on port 587 with SSL on and explicit credentials instead of the
            ' default ones.
            Dim SmtpServer As New Net.Mail.SmtpClient()
            Dim mail As New Net.Mail.MailMessage()

            SmtpServer.UseDefaultCredentials = False
            SmtpServer.Credentials = New Net.NetworkCredential("support@vendor.example", "<SMTP_PASSWORD>")
            SmtpServer.Port = 587
            SmtpServer.EnableSsl = True
            SmtpServer.Host = "smtp.vendor.example"

            Dim sMailSubject As String = "Client Registration Information from " & txtCompanyName.Text.Trim
            Dim sMailBody As String = ""


            ' The field values go into the HTML exactly as typed, only trimmed. The installation
            ' type is sent as the combo box text, while the registry stores its index.
            sMailBody = "<b>Application Name SoldalixEBA,</b><br /><br /><b>Company Name     - " & txtCompanyName.Text.Trim & "</b>" _
                & "<br /><br /><b>Address          - " & txtAddress.Text.Trim & "</b>" _
                & "<br /><br /><b>Phone Number     - " & txtPhone.Text.Trim & "</b>" _
                & "<br /><br /><b>Email            - " & txtEmail.Text.Trim & "</b>" _
                & "<br /><br /><b>Installation Type- " & cboInstallationType.Text.Trim & "</b>" _
                & "<br /><br /><b>Computer Name    - " & txtComputerName.Text.Trim & "</b>" _
                & "<br /><br /><b>IP Address       - " & txtIpAddress.Text.Trim & "</b>" _
                & "<br /><br /><b>Soldalix Home       - " & txtHisabHome.Text.Trim & "</b>" _
                & "<br /><br />"

            mail = New Net.Mail.MailMessage()
            mail.From = New Net.Mail.MailAddress("support@vendor.example")
            mail.To.Add("registrations@mailbox.example")

            mail.Subject = sMailSubject
            mail.Body = sMailBody
            mail.IsBodyHtml = True
            SmtpServer.Send(mail)
            MessageBox.Show("Log report send successfull")
        Catch ex As Exception
            MessageBox.Show("Error in sending log report, please check your internet connection.")
        End Try
    End Sub
    ''' <summary>
    ''' Treats a successful read of a public web page as proof of internet access; any exception,
    ''' such as a DNS or timeout failure, gives False. The Using blocks dispose the stream and the
    ''' client even when True is returned.
    ''' </summary>
    Public Shared Function CheckForInternetConnection() As Boolean
        Try
            Using client = New WebClient()
                Using stream = client.OpenRead("http://www.google.com")
                    Return True
                End Using
            End Using
        Catch
            Return False
        End Try
    End Function


End Class
End Namespace
