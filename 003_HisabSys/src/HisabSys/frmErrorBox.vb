' Error dialog that, on load, lists the message of ErrorMessage and of each inner exception and
' shows the stack trace. The user can then mail a report, open log files or close. ErrorMessage
' must be set before the form loads, and LocationPath before Send, since the report attaches
' log.txt and screen.jpg from that folder. Send and Cancel end the current thread's message loop
' as well as closing the form; Close only closes it.
Imports System.Net.Mail
Imports System.IO

Namespace HisabSys
Class frmErrorBox

#Region "Global Properties"

    Private _ErrorMessage As Exception
    Private _LocationPath As String
#End Region

#Region "Private Events"

#Region "Send Error Details"

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Dim client As New SmtpClient()
        Dim mail As New MailMessage()
        Try

            client.UseDefaultCredentials = False
            ' Credentials come from the ErrorMailUser and ErrorMailPassword app settings, and port
            ' 587 with EnableSsl set gives an encrypted connection.
            client.Credentials = New System.Net.NetworkCredential(System.Configuration.ConfigurationManager.AppSettings("ErrorMailUser"), System.Configuration.ConfigurationManager.AppSettings("ErrorMailPassword"))
            client.Port = 587
            client.EnableSsl = True
            client.Host = "smtp.mail.example"

            mail = New MailMessage()
            mail.From = New MailAddress("support@mail.example")
            mail.To.Add("reports@mail.example")
            mail.Subject = "hisab EBA ERROR LOG"
            mail.IsBodyHtml = False

            ' The body is the message, stack trace and source on separate lines. If ErrorMessage
            ' is Nothing this line throws and the Catch shows the failure text.
            mail.Body = _ErrorMessage.Message & vbNewLine & _ErrorMessage.StackTrace & vbNewLine & _ErrorMessage.Source
            ' A missing log.txt or screen.jpg in LocationPath makes the Attachment constructor
            ' throw, so nothing is sent and the failure message is shown.
            Dim _Attachment1 As New Attachment(Path.Combine(Me.LocationPath, "log.txt"), System.Net.Mime.MediaTypeNames.Application.Octet)
            mail.Attachments.Add(_Attachment1)
            Dim attachment As Attachment
            attachment = New System.Net.Mail.Attachment(Path.Combine(Me.LocationPath, "screen.jpg"), System.Net.Mime.MediaTypeNames.Application.Octet)
            mail.Attachments.Add(attachment)
            client.Send(mail)

            MessageBox.Show("Log report send successfull")
        Catch mi1 As Exception
            MessageBox.Show("Error in sending log report, please contact administraton." & vbCrLf & mi1.Message)
        Finally
            ' Runs whether sending worked or not: both objects are disposed, then the thread's
            ' message loop is ended and the form closed.
            mail.Dispose()
            client.Dispose()
            Application.ExitThread()
            Me.Close()
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Application.ExitThread()
        Me.Close()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub


#End Region


#End Region

#Region "Form Events"

    Private Sub frmErrorBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' With no exception set, the two text boxes keep whatever they already hold.
            If Me.ErrorMessage IsNot Nothing Then
                Call BuildErrorMessage(txtError, Me.ErrorMessage)
                txtStack.Text = Me.ErrorMessage.StackTrace
            End If
        Catch mi As Exception
            ' A failure while filling the boxes goes to MyError.View instead of stopping the load.
            MyError.View(mi, False)
        End Try
    End Sub


#End Region

#Region "Public Methods"

    Public Property ErrorMessage As Exception
        Get
            Return _ErrorMessage
        End Get
        Set(ByVal value As Exception)
            _ErrorMessage = value
        End Set
    End Property

    Public Property LocationPath As String
        Get
            Return _LocationPath
        End Get
        Set(ByVal value As String)
            _LocationPath = value
        End Set
    End Property

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Appends each message in the InnerException chain, outermost first, each after a line break,
    ''' and stops when InnerException is Nothing. For example, an error A wrapping B adds a newline,
    ''' A, a newline and B to the existing text.
    ''' </summary>
    Public Sub BuildErrorMessage(ByVal lbl As TextBox, ByVal ex As Exception)
        lbl.Text &= vbNewLine & ex.Message
        If ex.InnerException IsNot Nothing Then
            Call BuildErrorMessage(lbl, ex.InnerException)
        End If
    End Sub

    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click
        With New OpenFileDialog
            .InitialDirectory = MyError.LogPathApplication
            .Multiselect = True
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                For Each iFile As String In .FileNames
                    ' The shell opens each selected file with its associated program.
                    Process.Start(iFile)
                Next
            End If
        End With
    End Sub

#End Region

End Class
End Namespace
