' Records an unhandled exception and then tells the user. ShowError makes a new GUID-named folder
' under hisaberrorlog in the temp directory. CaptureErrorScreen saves a JPEG of the primary screen
' there, StoreLog appends the error text to log.txt, and frmErrorBox then opens modally with the
' exception and the folder path. Both helpers swallow their own failures, so a missing screenshot
' or log never stops the dialog.
Imports System.IO
Imports System.Drawing.Imaging
Namespace HisabGST.HisabError
Public Class clsCommon
    Public Shared Sub ShowError(ex As Exception)
        Try
            Dim myGUID As String
            myGUID = Guid.NewGuid().ToString()
            ' A new GUID on each call puts every error's screenshot and log in a folder of its
            ' own, so repeated errors never overwrite each other.
            Dim strLocation As String = Path.Combine(Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "hisaberrorlog"), myGUID)


            If Not Directory.Exists(strLocation) Then
                Directory.CreateDirectory(strLocation)
            End If
            CaptureErrorScreen(strLocation)

            StoreLog(strLocation, ex.Message + vbCrLf + ex.StackTrace + vbCrLf + ex.Source)

            Dim frm As New frmErrorBox
            frm.ErrorMessage = ex
            frm.LocationPath = strLocation
            frm.ShowDialog()


        Catch
            ' If building the report or showing the box throws, the current thread's message loop
            ' is ended instead.
            Application.ExitThread()
        End Try
    End Sub

    Private Shared Sub CaptureErrorScreen(strLocation As String)
        Try
            Using bitErrorImage As New Bitmap(Screen.PrimaryScreen.Bounds.Width, Screen.PrimaryScreen.Bounds.Height, PixelFormat.Format32bppArgb)
                Using g As Graphics = Graphics.FromImage(bitErrorImage)
                    g.CopyFromScreen(Screen.PrimaryScreen.Bounds.X, Screen.PrimaryScreen.Bounds.Y, 0, 0, Screen.PrimaryScreen.Bounds.Size, CopyPixelOperation.SourceCopy)
                    Using bmOutput As Bitmap = New Bitmap(bitErrorImage)
                        bmOutput.Save(Path.Combine(strLocation, "screen.jpg"), ImageFormat.Jpeg)
                    End Using
                End Using
            End Using
        Catch
            ' A failed capture is skipped so the error box can still show.
        End Try


    End Sub


    Private Shared Sub StoreLog(strLocation As String, strErrorText As String)
        Try
            Dim strLogString As String
            strLogString = DateTime.Now.ToString() + vbCrLf + strErrorText
            Dim logfile As String = Path.Combine(strLocation, "log.txt")
            File.AppendAllText(logfile, String.Format("Error Message in  Occured at-- {0:dd-MMM-yyyy}{1}", strLogString, Environment.NewLine))
        Catch
        End Try
    End Sub




End Class
End Namespace
