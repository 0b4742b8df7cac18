' Reports exceptions to the user, either as a message box (Show) or by logging under the temp
' directory and opening frmErrorBox. View gives each error its own GUID-named folder holding a
' screenshot and log.txt. ViewSingle instead appends to a single log.txt in the per-product
' folder. The two unhandled-exception handlers copy the details to the clipboard and then route
' through ViewSingle. If logging or showing the dialog throws, Application.ExitThread ends the
' current thread's message loop.
Imports System.Drawing.Imaging
Imports System.IO
Imports HisabSys

Namespace HisabSys
Public Class MyError

    ''' <summary>
    ''' Show msgbox with error content. 
    ''' </summary>
    ''' <param name="ex"></param>
    ''' <param name="bDetails"></param>
    ''' <remarks></remarks>
    Public Shared Sub Show(ex As Exception, Optional bDetails As Boolean = True)
        ' The same error text is shown and then placed on the clipboard, so the user can paste it.
        oLIB.ErrMessage(ex, SystemData.Master.ProductName + " [Error]", bDetails)
        oLIB.copyToClip(oLIB.GetErrMessage(ex, bDetails))

    End Sub

    Public Shared Sub View(ex As Exception, Optional bSingleLogFile As Boolean = False)
        If bSingleLogFile Then
            ViewSingle(ex)
        Else

            Try
                ' A fresh GUID folder is needed because the screenshot file name is fixed. Without
                ' it, a later error would overwrite the earlier screen.jpg.
                Dim logFolderName As String = Guid.NewGuid.ToString()
                Dim strLocation = Path.Combine(LogPathApplication, logFolderName)
                If Not Directory.Exists(strLocation) Then Directory.CreateDirectory(strLocation)

                CaptureErrorScreen(strLocation)
                ' Written after the screenshot. A failed capture leaves only the screenshot out.
                StoreLog(strLocation, "Message : " & ex.Message & vbCrLf & "Trace : " & ex.StackTrace.TrimStart & vbCrLf & "Source : " & ex.Source)

                Dim myerrobx As New frmErrorBox
                myerrobx.ErrorMessage = ex
                myerrobx.LocationPath = strLocation

                myerrobx.ShowDialog()

            Catch dx As Exception
                ' Any failure while reporting ends the thread's message loop rather than being
                ' raised again.
                Application.ExitThread()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' titleOrOwner may be a Form, whose caption is used, or a String. Any other value leaves the
    ''' dialog's own title.
    ''' </summary>
    Public Shared Sub ViewSingle(ex As Exception, Optional titleOrOwner As Object = Nothing)
        Try
            Dim strLocation = LogPathApplication

            If Not Directory.Exists(strLocation) Then Directory.CreateDirectory(strLocation)

            ' All errors share one log.txt here. The trailing line break keeps consecutive entries
            ' apart.
            StoreLog(strLocation, "Message : " & ex.Message & vbCrLf & "Trace : " & ex.StackTrace.TrimStart & vbCrLf & "Source : " & ex.Source & vbCrLf)

            Dim myerrobx As New frmErrorBox

            If TypeOf titleOrOwner Is Form Then
                myerrobx.Text = "Exception ocurred: " & DirectCast(titleOrOwner, Form).Text
            ElseIf TypeOf titleOrOwner Is String Then
                If Not IsEmpty(titleOrOwner.ToString) Then myerrobx.Text = "Exception ocurred: " & titleOrOwner.ToString
            End If

            myerrobx.ErrorMessage = ex
            myerrobx.LocationPath = strLocation

            myerrobx.ShowDialog()

        Catch dx As Exception
            Application.ExitThread()
        End Try

    End Sub

    Private Shared Sub CaptureErrorScreen(strLocation As String)
        Try
            ' Only the primary screen's bounds are captured, so content on other monitors is not
            ' included.
            Using oBM As New Bitmap(Screen.PrimaryScreen.Bounds.Width, Screen.PrimaryScreen.Bounds.Height, PixelFormat.Format32bppArgb)

                Using g As Graphics = Graphics.FromImage(oBM)
                    g.CopyFromScreen(Screen.PrimaryScreen.Bounds.X, Screen.PrimaryScreen.Bounds.Y, 0, 0, Screen.PrimaryScreen.Bounds.Size, CopyPixelOperation.SourceCopy)
                    Using bmp As Bitmap = New Bitmap(oBM)
                        bmp.Save(Path.Combine(strLocation, "screen.jpg"), ImageFormat.Jpeg)
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' No screenshot is taken; the error is still logged and shown.
        End Try
    End Sub
    Private Shared Sub StoreLog(strLocation As String, strErrorText As String)
        Try


            Dim logfile As String = Path.Combine(strLocation, "log.txt")
            ' Each entry starts with a line giving the date (day, abbreviated month, year, with no
            ' time of day), then the error text, then a newline. Write failures are swallowed, so
            ' the dialog is still shown.
            File.AppendAllText(logfile, String.Format("Error date : {0:dd-MMM-yyyy}{1}{2}", DateTime.Now, vbCrLf & strErrorText, Environment.NewLine))
        Catch

        End Try

    End Sub

    Public Shared ReadOnly Property LogPathRoot As String
        Get
            ' The path is rebuilt on every read from the user's temp directory plus a fixed folder
            ' name.
            Dim strLocation As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "hisaberrorlog")

            Return strLocation
        End Get
    End Property

    Public Shared Sub OpenLogPath()

        If Not Directory.Exists(LogPathRoot) Then Directory.CreateDirectory(LogPathRoot)

        If Directory.Exists(LogPathRoot) Then
            ' Starting a process on a folder path opens that folder in the shell.
            Process.Start(AddBs(LogPathRoot))
        End If

    End Sub

    Public Shared ReadOnly Property LogPathApplication As String
        Get
            ' Each product gets its own subfolder, named from SystemData.Master.ProductName, under
            ' the shared root.
            Dim strLocation As String = Path.Combine(LogPathRoot, SystemData.Master.ProductName)
            Return strLocation
        End Get
    End Property
    Public Shared Sub OpenLogPathApplication()

        If Not Directory.Exists(LogPathApplication) Then Directory.CreateDirectory(LogPathApplication)

        If Directory.Exists(LogPathApplication) Then
            Process.Start(AddBs(LogPathApplication))
        End If

    End Sub


    Friend Shared Sub MYThreadHandler(sender As Object, e As Threading.ThreadExceptionEventArgs)
        ' The prefix tells the clipboard text from this handler apart from that of MYExnHandler.
        oLIB.copyToClip("MyThreadHandler caught : " & e.Exception.Message & vbCrLf & vbCrLf & e.Exception.StackTrace.ToString)

        ViewSingle(e.Exception)

    End Sub

    Friend Shared Sub MYExnHandler(sender As Object, e As UnhandledExceptionEventArgs)
        ' DirectCast throws if the unhandled object is not an Exception.
        Dim ex As Exception = DirectCast(e.ExceptionObject, Exception)
        oLIB.copyToClip("MyHandler caught : " & ex.Message & vbCrLf & vbCrLf & ex.StackTrace.ToString)
        ViewSingle(DirectCast(e.ExceptionObject, Exception))

    End Sub

End Class
End Namespace
