' Downloads update archives from a web server, unpacks them into updates\downloaded, and compares
' the downloaded program executable and the Data\hisab.bak backup with the installed copies byte
' by byte. Where a pair differs, the installed file is first copied into updates\running and then
' overwritten by the downloaded one. The button handler shows a wait dialog on a second thread,
' runs Update on a new instance of this form, and closes the form when Update reports success.
' Update must run Download_files before comparing, because every comparison reads from the freshly
' recreated downloaded folder.
Namespace HisabGST
Public Class AutoUpdate

    Public CommandLine As String = ""
    Private Sub CButton2_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        Try
            ' The wait dialog gets its own thread so that its modal ShowDialog does not block this
            ' handler while the download and file copies run here.
            Dim thread As System.Threading.ThreadStart
            thread = New System.Threading.ThreadStart(AddressOf WaitWindow)
            Thread1 = New System.Threading.Thread(thread)
            Thread1.Start()
            ' Update runs on a new instance rather than on Me, and its Boolean result alone
            ' decides whether this form closes.
            Dim UpdateFrm As New AutoUpdate
            If UpdateFrm.Update(CommandLine) Then
                ' The wait thread is ended in both branches, so the dialog does not stay open
                ' after the update finishes.
                Thread1.Abort()
                MessageBox.Show("Completed Successfully")
                Me.Close()
            Else
                Thread1.Abort()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Thread1 As Threading.Thread

    Public Function Update(ByRef CommandLine As String) As Boolean
        Try

            ' Status becomes True only after every step in the inner Try completes; any exception
            ' there is reported in a message box and makes Update return False instead of
            ' propagating.
            Dim Status As Boolean = False
            Dim latestVersionFileName As String = "LatestVersion.txt"
            Dim asmName As String = System.Reflection.Assembly.GetEntryAssembly.GetName.Name
            Dim updateWebSiteDomain As String = "https://www.updates-server.example/updates/"
            Dim updateWebSite As String = updateWebSiteDomain & asmName & "/"
            Try
                ' Download_files rethrows its failures, so a failed download lands in the inner
                ' Catch and Update returns False.
                Download_files()
                ' FileCompare returns False when it cannot open a file, so a missing running copy
                ' also leads to the replace branch.
                If FileCompare(Application.StartupPath & "\updates\running\SoldalixEBA.exe", Application.StartupPath & "\updates\downloaded\SoldalixEBA.exe") Then
                    MessageBox.Show("Files are equal.")
                Else
                    MessageBox.Show("Files are not equal.")
                    ' The installed executable is saved to updates\running before it is replaced,
                    ' which keeps the previous build on disk.
                    My.Computer.FileSystem.CopyFile(Application.StartupPath & "\SoldalixEBA.exe", Application.StartupPath & "\updates\running\SoldalixEBA.exe", True)
                    'File to be replaced is being used by some process. 
                    'trying to replace current file with new 
                    'file which is downloaded. 
                    For Each item In Process.GetProcesses()
                        If item.ProcessName = "SoldalixEBA.vshost" Then
                            MessageBox.Show(item.ProcessName.ToString)
                            item.Kill()
                            MessageBox.Show("Killed")
                        End If
                    Next
                    My.Computer.FileSystem.CopyFile(Application.StartupPath & "\updates\downloaded\SoldalixEBA.exe", Application.StartupPath & "\SoldalixEBA.exe", True)

                End If
                ' The Then branch is empty: when the backups match, nothing is copied; otherwise
                ' the current backup is kept in updates\running before the downloaded one replaces
                ' it.
                If FileCompare(Application.StartupPath & "\Data\hisab.bak", Application.StartupPath & "\updates\downloaded\hisab.bak") Then
                Else
                    My.Computer.FileSystem.CopyFile(Application.StartupPath & "\Data\hisab.bak", Application.StartupPath & "\updates\running\hisab.bak", True)
                    My.Computer.FileSystem.CopyFile(Application.StartupPath & "\updates\downloaded\hisab.bak", Application.StartupPath & "\Data\hisab.bak", True)
                End If
                Status = True
            Catch ex As Exception
                Status = False
                MsgBox("There was a problem runing the Auto Update." & Chr(13) & "Please Contact Support Desk Mobile 0000000000" & vbCr & ex.Message, MsgBoxStyle.Critical)
            End Try
            Return Status
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function


    Private Sub WaitWindow()
        Try
            ' ShowDialog blocks this worker thread until the dialog closes or the thread is ended,
            ' and only then is the form disposed.
            Dim frmWait As New frmWaitWind
            frmWait.ShowDialog()
            frmWait.Dispose()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub Download_files()
        Try
            Using client As New System.Net.WebClient
            Dim updateWebSite As String = "https://www.updates-server.example/updates/SoldalixEBA/"
            ' The folder is deleted and recreated on each run because ExtractToDirectory throws if
            ' a file it would write already exists, so leftovers from an earlier run would make
            ' extraction fail.
            If My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\updates\downloaded") = True Then
                My.Computer.FileSystem.DeleteDirectory(Application.StartupPath & "\updates\downloaded", FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\updates\downloaded")

            client.DownloadFile(updateWebSite & "hisab.zip", Application.StartupPath & "\updates\downloaded\hisab.zip")
            client.DownloadFile(updateWebSite & "SoldalixEBA.zip", Application.StartupPath & "\updates\downloaded\SoldalixEBA.zip")
            client.DownloadFile(updateWebSite & "Reports.zip", Application.StartupPath & "\updates\downloaded\Reports.zip")
            client.Dispose()
            End Using

            ' All three archives extract into the same folder, so an entry name that appears in
            ' two archives makes the second extraction throw.
            System.IO.Compression.ZipFile.ExtractToDirectory(Application.StartupPath & "\updates\downloaded\hisab.zip", Application.StartupPath & "\updates\downloaded")
            System.IO.Compression.ZipFile.ExtractToDirectory(Application.StartupPath & "\updates\downloaded\SoldalixEBA.zip", Application.StartupPath & "\updates\downloaded")
            System.IO.Compression.ZipFile.ExtractToDirectory(Application.StartupPath & "\updates\downloaded\Reports.zip", Application.StartupPath & "\updates\downloaded")
            MessageBox.Show("Download Completed Succesfully")

        Catch ex As Exception
            ' The exception is rethrown after the message so that Update's Catch sets Status to
            ' False.
            MessageBox.Show("Download failed")
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Identical paths count as equal without being opened, and differing lengths mean unequal.
    ''' Otherwise bytes are read in step until a pair differs or both streams return -1 at the end.
    ''' For example, with files "AB" and "AC", 65 equals 65, then 66 differs from 67, and 66 - 67 =
    ''' -1 gives False. Matching files both end at -1 and give 0, so the result is True. On any
    ''' exception the error is shown, and the function returns its default, False.
    ''' </summary>
    Private Function FileCompare(ByVal file1 As String, ByVal file2 As String) As Boolean
        Try
            If file1 = file2 Then
                FileCompare = True
                Exit Function
            End If
            Using fs1 As New System.IO.FileStream(file1, IO.FileMode.Open), fs2 As New System.IO.FileStream(file2, IO.FileMode.Open)

            'Check the file sizes. If they are not the same, the files are not the same.
            If fs1.Length <> fs2.Length Then
                fs1.Close()
                fs2.Close()
                FileCompare = False
                Exit Function
            End If

            Dim byte1 As Integer
            Dim byte2 As Integer

            Do
                ' Read one byte from each file.
                byte1 = fs1.ReadByte()
                byte2 = fs2.ReadByte()
            Loop While ((byte1 = byte2) And (byte1 <> -1))

            fs1.Close()
            fs2.Close()

            ' Return the success of the comparison. "byte1" is 
            ' equal to "byte2" at this point only if the files are 
            ' the same.
            Return ((byte1 - byte2) = 0)
            End Using
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Function

    ''' <summary>
    ''' Loops without end: each pass downloads the remote version text and compares it with
    ''' latestVersion.txt under HisabHome. The loop is left only through an exception.
    ''' </summary>
    Private Sub CheckVersion()
        Try
            While True
                Dim rClient As New System.Net.WebClient
                Dim latestversion As String = rClient.DownloadString("https://www.updates-server.example/updates/latestVersion.txt")
                Dim presentVersion As String = System.Reflection.Assembly.GetEntryAssembly.GetName.Name
                MessageBox.Show(presentVersion)
                Dim presentversion_new As String = System.IO.File.ReadAllText(HisabSys.SystemData.Master.HisabHome + "latestVersion.txt")
                If latestversion <> presentversion_new Then
                    For Each item1 As Process In Process.GetProcesses()
                        If item1.ProcessName = "your program's process name" Then
                            item1.Kill()
                        End If
                    Next
                    System.IO.File.Delete("old program file location")
                    rClient.Dispose()
                End If
                ' 300000 milliseconds gives a five-minute pause between checks.
                System.Threading.Thread.Sleep(300000)
            End While
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
