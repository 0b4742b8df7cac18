' Dialog that shows an exception and can mail it as a log report. The caller sets ErrorMessage and
' LocationPath before showing it. On load it lists the message of each exception in the
' inner-exception chain and the outer stack trace. Send builds a plain-text mail with the outer
' exception's message, stack trace and source, attaches log.txt and screen.jpg from LocationPath,
' and sends it over SSL on port 587. Send and Cancel both end the current thread's message loop
' with Application.ExitThread before closing the form.
Imports System.Net.Mail
Imports System.Net
Imports System.IO
Imports HisabGST.HisabError

Namespace HisabGST
Public Class frmErrorBox
    Private _ErrorMessage As Exception
    Private _LocationPath As String

    Private Sub btnSend_Click(sender As Object, e As EventArgs) Handles btnSend.Click
        Dim oSmtp As SmtpClient = Nothing
        Dim o As MailMessage = Nothing
        Dim fileAttach As Attachment = Nothing
        Dim fileAttach1 As Attachment = Nothing
        Try
            oSmtp = New SmtpClient
            oSmtp.UseDefaultCredentials = False
            oSmtp.Credentials = New System.Net.NetworkCredential(System.Configuration.ConfigurationManager.AppSettings("ReportMailUser"), System.Configuration.ConfigurationManager.AppSettings("ReportMailPassword")) ' Sender's user name and password, from the program's configuration
            oSmtp.Port = 587 ' Specify the Port Details
            oSmtp.EnableSsl = True
            oSmtp.Host = "smtp.mailhost.example" ' Specify the SMTP Server
            o = New MailMessage()
            o.From = New MailAddress("support@mailhost.example") ' Sender's Email ADDress
            o.To.Add("errorlogs@mailhost.example") ' Reciver's Email Address
            o.Subject = "hisab EBA ERROR LOG" ' Subject Of Email
            o.IsBodyHtml = False ' We Are Not Sending HTML Mail
            ' Only the outermost exception goes into the body; inner exceptions appear only in
            ' txtError.
            o.Body = Me.ErrorMessage.Message + vbCrLf + Me.ErrorMessage.StackTrace + vbCrLf + Me.ErrorMessage.Source
            ' Both files must exist in LocationPath, because a missing file throws here and no
            ' mail is sent.
            fileAttach = New Attachment(Path.Combine(LocationPath, "log.txt"), Mime.MediaTypeNames.Application.Octet)
            fileAttach1 = New Attachment(Path.Combine(LocationPath, "screen.jpg"), Mime.MediaTypeNames.Application.Octet)
            o.Attachments.Add(fileAttach)
            o.Attachments.Add(fileAttach1)
            oSmtp.Send(o)
            MessageBox.Show("Log report send successfull")
        Catch ex As Exception
            ' Every failure, whether a missing attachment or an SMTP error, shows this one
            ' message, and the exception itself is dropped.
            MessageBox.Show("Error in sending log report, please contact administraton.")
        Finally
            ' This runs whether or not the send succeeded, releasing the file handles before the
            ' message and client, then leaving the thread either way.
            If fileAttach IsNot Nothing Then fileAttach.Dispose()
            If fileAttach1 IsNot Nothing Then fileAttach1.Dispose()
            If o IsNot Nothing Then o.Dispose()
            If oSmtp IsNot Nothing Then oSmtp.Dispose()
            Application.ExitThread()
            Me.Close()
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Application.ExitThread()
        Me.Close()
    End Sub

    Private Sub frmErrorBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' With no exception set, both text boxes stay as designed.
            If Me.ErrorMessage IsNot Nothing Then
                Me.BuildErrorMessage(Me.txtError, Me.ErrorMessage)
                Me.txtStack.Text = ErrorMessage.StackTrace
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Send reads Message, StackTrace and Source from this value, so it has to be set before the
    ''' button is used.
    ''' </summary>
    Public Property ErrorMessage() As Exception
        Get
            Return _ErrorMessage
        End Get
        Set(ByVal value As Exception)
            _ErrorMessage = value
        End Set
    End Property

    Public Property LocationPath() As String
        Get
            Return _LocationPath
        End Get
        Set(ByVal value As String)
            _LocationPath = value
        End Set
    End Property

    ''' <summary>
    ''' Appends rather than replaces, recursing down InnerException. For example, an outer "A"
    ''' wrapping "B" adds a newline and A, then a newline and B, so messages are listed from the
    ''' outermost inward.
    ''' </summary>
    Public Sub BuildErrorMessage(ByVal lbl As TextBox, ByVal ex As Exception)
        lbl.Text += vbCrLf + ex.Message
        If ex.InnerException IsNot Nothing Then BuildErrorMessage(lbl, ex.InnerException)
    End Sub
End Class
End Namespace
