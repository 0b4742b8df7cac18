' Shared helpers for the desktop UI, grouped under oLIB. Browse loads a table or query through the
' chosen database backend into a BindingSource and shows it in a modal grid window. Dialogs and
' Msg build, show and dispose modal forms and return what the user chose. Files wraps path-string
' handling and file-system copy, move, delete and size operations, while Maintenance makes id
' strings and MyProcess starts Explorer windows. Every dialog helper keeps the same order: create
' the form, set its properties, call ShowDialog, read its result, then Dispose. Msg keeps static
' style settings that affect only the next message, because building a message form resets them to
' their defaults.
Imports System.Windows.Forms
Imports System.Management
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.ServiceProcess
Imports System.Security.Cryptography
Imports System.IO
Imports System.Net.Mail
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging

Namespace HisabSys
Partial Public Class oLIB
    Partial Public Class DataManage

#Region "Browse Data"

        ''' <summary>
        ''' function for view sql statement data
        ''' 1) view the sql statement
        ''' </summary>
        ''' <param name="sql">Table name or sql expression</param>
        ''' <returns>return the binding source of the browsed data</returns>
        Public Overloads Shared Function Browse(ByVal sql As String,
                                                Optional ByVal cTitle As String = "",
                                                Optional ByVal bAutoResize As Boolean = False,
                                                Optional ByVal bEnterClose As Boolean = False,
                                                Optional ByVal dbtyp As eDataBaseTyp = eDataBaseTyp.MDB,
                                                Optional ByVal connTyp As eConnString = eConnString.Bussiness) As BindingSource
            ' The query runs before the window is built. For a dbtyp value with no matching Case
            ' the BindingSource gets no data source, so the grid shows nothing and Count is 0. The
            ' SQL Server backend takes an extra argument of -100 that the other two backends do
            ' not.
            Dim dataSource As New BindingSource
            Select Case dbtyp
                Case eDataBaseTyp.MDB
                    dataSource.DataSource = DataMaster.oMDB.openQuery(sql, connTyp)
                Case eDataBaseTyp.SQLServer
                    dataSource.DataSource = DataMaster.oSQL.openQuery(sql, connTyp, -100)
                Case eDataBaseTyp.MySQL
                    dataSource.DataSource = DataMaster.oMySQL.openQuery(sql, connTyp)
            End Select

            ' The grid fills the whole window and is bound to the same BindingSource that is
            ' returned, so the caller also gets the position the user left the current row at.
            Dim brwDGV As New HisabSys.Controls.DataGridView() With { _
                                                        ._RayDefaultState = True, _
                                                        .Dock = DockStyle.Fill, _
                                                        .DataSource = dataSource}

            With brwDGV
                .ColHeades.WidthResizable = True
                If bAutoResize Then .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                ' Closing on Enter is opt-in. The title hint below mentions Enter only when this
                ' handler is attached.
                If bEnterClose Then AddHandler .KeyUp, AddressOf browDgv_KeyUp
            End With
            ' open form used fix property
            Dim oFrmData = genBrowForm(cTitle, 800, 600, brwDGV)

            brwDGV.TabIndex = 0
            ' The row count and close hint are appended only when the query returned rows; for an
            ' empty result the title stays as genBrowForm set it from cTitle.
            If dataSource.Count > 0 Then
                With oFrmData
                    .Text += " [" &
                                "Rows: " & dataSource.Count.ToString & "]" &
                                " | Press [Esc]" & IIf(bEnterClose, " or [ENTER]", "") &
                                " to close"
                End With
            End If
            ' ShowDialog blocks until the window closes. The form is then disposed, but the
            ' BindingSource outlives it and is handed back with its data and current position.
            oFrmData.ShowDialog()
            oFrmData.Dispose()
            oFrmData = Nothing
            Return dataSource
        End Function

        ''' trap the enter key for close the view browse window
        Private Shared Sub browDgv_KeyUp(sender As Object, e As KeyEventArgs)
            ' Enter closes the hosting form only when the grid has a current row and sits on a
            ' form; in every other case the key is ignored.
            If e.KeyCode = Keys.Enter Then
                With CType(sender, System.Windows.Forms.DataGridView)
                    If .CurrentRow IsNot Nothing Then
                        If .FindForm IsNot Nothing Then
                            .FindForm.Close()
                        End If
                    End If
                End With
            End If
        End Sub


#End Region


    End Class
    Public Class Delem

        ''' <summary>
        ''' Chr(34) is the double quote and Chr(39) the single quote; COMMA holds "," and SAMAN and
        ''' EQUAL both hold "=".
        ''' </summary>
        Public Const DBL_QUOT As String = Chr(34)
        Public Const SNGL_QUOT As String = Chr(39)
        Public Const COMMA As String = ChrW(44)
        Public Const SAMAN As String = ChrW(61)
        Public Const EQUAL As String = "="

        'MDB Date Delimiter
        Public Const DT_MDB As String = "#"

        'SQL Date Delimiter
        Public Const DT_SQL As String = Chr(39)


    End Class
    Public Class Dialogs

        ''' <summary>
        ''' The date is taken from the shared SystemData.Master.Default_dt, not from the form, so
        ''' frmSetDT has to store the chosen date there. The value read before ShowDialog is
        ''' replaced by the one read after it.
        ''' </summary>
        Public Shared Function SetDATE() As Date
            Dim rDate As Date = SystemData.Master.Default_dt
            Dim frmDate As New frmSetDT
            With frmDate
                .ShowDialog()
                rDate = SystemData.Master.Default_dt
                .Dispose()
            End With
            frmDate = Nothing
            Return rDate
        End Function
        Public Shared Function YesNo(ByVal msg As String) As eYesNoANS
            Dim rslt As eYesNoANS
            Dim frmQ As New frmQUIT
            With frmQ
                ' The label text is replaced only when msg is neither Nothing nor empty; otherwise
                ' the form keeps its own designer text.
                If msg <> "" And msg IsNot Nothing Then _
                .Label1.Text = msg
                .ShowDialog()
                ' The answer is read from myResponse after the modal loop ends and before the form
                ' is disposed.
                rslt = .myResponse
                .Dispose()
            End With
            frmQ = Nothing
            Return rslt
        End Function
        Public Shared Function YesNo() As eYesNoANS
            ' Passing Nothing leaves the form's default question text in place.
            Return YesNo(Nothing)
        End Function


#Region "Calculator Dialog"

        ''' <summary>
        ''' Both Calculator overloads set up the same fixed-size, centred window with the
        ''' application icon. This one keeps the customizer's existing fill colour object and only
        ''' switches its fill type to a gradient path.
        ''' </summary>
        Public Shared Sub Calculator()
            Dim calcForm As New oCalculator
            calcForm.FormBorderStyle = FormBorderStyle.FixedSingle
            calcForm.MaximizeBox = False
            calcForm.MinimizeBox = False
            calcForm.Text = "Calculator"
            calcForm.Icon = SystemData.Master.Icon
            calcForm.StartPosition = FormStartPosition.CenterScreen
            'Load Some custom properties explicitly.
            With calcForm.Customizer
                .Corners = New CornersProperty(2)
                With .FillColor
                    .FillType = eFillType.GradientPath
                End With
            End With
            calcForm.ShowDialog()
            calcForm.Dispose()
            calcForm = Nothing

        End Sub

        Public Shared Sub Calculator(ByVal filColo As FillColorNoMouseManager)
            Dim calcForm As New oCalculator
            calcForm.FormBorderStyle = FormBorderStyle.FixedSingle
            calcForm.MaximizeBox = False
            calcForm.MinimizeBox = False
            calcForm.Text = "Calculator"
            calcForm.Icon = SystemData.Master.Icon
            calcForm.StartPosition = FormStartPosition.CenterScreen
            'Load Some custom properties explicitly.
            With calcForm.Customizer
                .Corners = New CornersProperty(2)
                ' This overload replaces the whole FillColor object with the caller's, so all of
                ' its colours and its fill type apply.
                .FillColor = filColo
            End With
            calcForm.ShowDialog()
            calcForm.Dispose()
            calcForm = Nothing

        End Sub

#End Region


        Public Class Pwd

            ''' <summary>
            ''' Each helper gets a fresh frmPWD from here, so no password state is shared between
            ''' calls.
            ''' </summary>
            Private Shared Function getPwdDIALOG() As frmPWD
                Dim pwdForm As New frmPWD
                Return pwdForm
            End Function

            Public Shared Function TypePwd() As String
                TypePwd = ""
                Dim pwdForm As frmPWD = getPwdDIALOG()
                With pwdForm
                    ' profPwd is cleared and showPwdConfirm is set, unlike InputOnePwd. The typed
                    ' password is returned only when the dialog ends with OK; any other ending
                    ' gives "".
                    .profPwd = ""
                    .showPwdConfirm = True ' CANNOT use edite send the password
                    .ShowDialog()
                    .Dispose()
                    If .DialogResult = DialogResult.OK Then _
                    TypePwd = .newPwd
                End With
                pwdForm = Nothing
            End Function

            Public Shared Function InputOnePwd(Optional ByVal title As String = "") As String
                InputOnePwd = ""
                Dim pwdForm As frmPWD = getPwdDIALOG()
                With pwdForm
                    ' title must not be Nothing, since its Length is read. The default "" keeps
                    ' the form's own caption.
                    If title.Length > 0 Then _
                    .Text = title
                    .profPwd = ""
                    .showPwdConfirm = False ' cannot use edite without sending the password
                    .ShowDialog()
                    .Dispose()
                    If .DialogResult = DialogResult.OK Then _
                    InputOnePwd = .newPwd
                End With
                pwdForm = Nothing
            End Function

            Public Shared Function MatchPwd(ByVal profPwd As String) As DialogResult
                MatchPwd = DialogResult.None
                Dim pwdForm As frmPWD = getPwdDIALOG()
                With pwdForm
                    ' profPwd must not be Nothing, since ToString is called on it. The form
                    ' compares against this value and decides the result, which is returned as is;
                    ' it stays None unless the form sets another value.
                    .profPwd = profPwd.ToString
                    .ShowDialog()
                    .Dispose()
                    MatchPwd = .DialogResult
                End With
                pwdForm = Nothing
            End Function

        End Class

    End Class
    Public Class Files


#Region "File Name and Path function"

        Public Shared Function JustExt(cFileName As String, Optional bNodot As Boolean = False) As String
            Dim finfo As New FileInfo(cFileName)

            JustExt = ""
            ' FileInfo.Extension includes the dot, so "C:\a\report.txt" gives ".txt". With bNodot
            ' the first character is removed, giving "txt". A name without an extension gives ""
            ' either way.
            If bNodot Then
                If finfo.Extension.Contains(".") Then
                    JustExt = finfo.Extension.Remove(0, 1)
                Else
                    JustExt = finfo.Extension
                End If
            Else
                JustExt = finfo.Extension
            End If
        End Function

        Public Shared Function JustFName(ByVal cFileName As String) As String
            ' Gives the part after the last folder separator, so "C:\a\b.txt" gives "b.txt".
            ' FileInfo throws for an empty or invalid path.
            Dim finfo As New FileInfo(cFileName)
            JustFName = finfo.Name
        End Function

        ''' <summary>
        ''' Returns the text before the last backslash or slash, without it. "C:\a\b.txt" gives
        ''' "C:\a", "C:\" gives "C:" and "b.txt" gives "".
        ''' </summary>
        Public Shared Function JustPath(ByVal cPath As String) As String
            Dim ctrimPath As System.String

            ' Trimming first keeps surrounding spaces out of the result.
            ctrimPath = cPath.Trim()
            If ctrimPath.IndexOfAny({"\"c, "/"c}) = -1 Then
                ' No backslash or slash embedded in path
                JustPath = ""
            Else
                ' A trailing separator counts as the last one, so "C:\a\" gives "C:\a".
                JustPath = ctrimPath.Substring(0, ctrimPath.LastIndexOfAny({"\"c, "/"c}))
            End If

        End Function
        Public Shared ReadOnly Property IsLanPath(ByVal cPath As String) As Boolean
            Get
                ' In Visual Basic "\\" is two literal backslashes. The check is therefore true for
                ' UNC paths such as "\\server\share" and for any path with a doubled backslash
                ' elsewhere.
                IsLanPath = cPath.Contains("\\")
            End Get
        End Property

        Public Shared Function JustStem(ByVal cPath As String) As String
            Dim cFileName As String
            cFileName = JustFName(cPath.Trim())
            ' Only the last dot splits the stem from the extension: "C:\a\b.tar.gz" gives "b.tar",
            ' and "C:\a\readme" gives "readme".
            If cFileName.IndexOf(".") = -1 Then
                JustStem = cFileName
            Else
                JustStem = cFileName.Substring(0, cFileName.LastIndexOf("."c))
            End If

        End Function

        Public Shared Function ForceExt(ByVal cFileName As String, ByVal cExtension As String) As String
            Dim nLen As Integer
            Dim nDotLoc As Integer
            Dim nDelimLoc As Integer
            cFileName = cFileName.Trim()
            nLen = cFileName.Length
            ' nDotLoc is the 1-based position of the last dot (0 when there is none) and nDelimLoc
            ' that of the last backslash. A dot starts an extension only when it lies after the
            ' last backslash. Example: "a\b.doc" with "txt" has its dot at 4 and backslash at 2,
            ' so the result is "a\b.txt". "C:\v.1\file" has its dot at 5, before the backslash at
            ' 7, so ".txt" is appended instead. Only backslashes count as separators here.
            nDotLoc = cFileName.LastIndexOf("."c) + 1
            If nDotLoc < 1 Then
                ' A dot is always inserted before cExtension, so it is expected without one.
                Return cFileName & "." & cExtension
            Else
                nDelimLoc = cFileName.LastIndexOf("\"c) + 1
                If nDotLoc > nDelimLoc Then
                    Return cFileName.Substring(0, nDotLoc - 1) & "." & cExtension
                Else
                    Return cFileName & "." & cExtension
                End If
            End If
        End Function

        Public Shared Function AddBs(ByVal cPath As String) As String
            Return oLIB.AddBs(cPath)
        End Function

#End Region

#Region "Files BASED On File System stream"

        ''' <summary>
        ''' del file from desc
        ''' </summary>
        Public Shared Function DelFile(ByVal cFile As String) As Boolean
            ' Returns True only when the name is non-empty, the file exists and the permanent
            ' delete (bypassing the recycle bin) raised no exception. Any failure is swallowed and
            ' gives False.
            DelFile = False
            If cFile.Length > 0 Then
                If System.IO.File.Exists(cFile) Then
                    Try
                        My.Computer.FileSystem.DeleteFile(cFile,
                                                          Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs,
                                                          Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
                        DelFile = True
                    Catch ex As Exception

                    Finally

                    End Try
                End If
            End If
        End Function

        ''' <summary>
        ''' delete All file from desc
        ''' </summary>
        Public Shared Function DelAllFiles(ByVal cPath As String) As Boolean
            ' Every file below cPath, in all subfolders, is deleted permanently, while the folder
            ' tree itself is left in place. True means the whole pass completed. An error stops
            ' the loop, the files deleted so far stay gone, and the result is False.
            DelAllFiles = False
            Try
                Dim fls = My.Computer.FileSystem.GetFiles(
                                cPath,
                                Microsoft.VisualBasic.FileIO.SearchOption.SearchAllSubDirectories, "*.*")
                Dim sfile As String
                For Each sfile In fls
                    My.Computer.FileSystem.DeleteFile(sfile,
                                                          Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs,
                                                          Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
                    If My.Computer.FileSystem.DirectoryExists(sfile) Then
                        My.Computer.FileSystem.DeleteDirectory(sfile, FileIO.DeleteDirectoryOption.DeleteAllContents,
                          FileIO.RecycleOption.DeletePermanently)
                    End If
                Next
                DelAllFiles = True
            Catch ex As Exception

            End Try
        End Function


        ''' <summary>
        ''' copy all file from to dest
        ''' </summary>
        Public Shared Function CopyAllFiles(ByVal cSourcePath As String,
                                            ByVal cTargetPath As String,
                                            ByVal bOverwrite As Boolean) As Boolean
            CopyAllFiles = False
            Try
                For Each sFile In My.Computer.FileSystem.GetFiles(
                                cSourcePath,
                                FileIO.SearchOption.SearchAllSubDirectories, "*.*")
                    ' Files from every subfolder land directly in cTargetPath, because the target
                    ' is that path plus the bare file name. cTargetPath therefore needs its
                    ' trailing separator, for example "D:\Out\" plus "a.txt". Two source files
                    ' with the same name collide: without bOverwrite the second copy throws, the
                    ' loop stops and False is returned.
                    My.Computer.FileSystem.CopyFile(sFile, cTargetPath & Files.JustFName(sFile), bOverwrite)
                Next
                CopyAllFiles = True
            Catch ex As Exception

            End Try
        End Function

        Public Shared Function CopyAllFiles(ByVal cSourcePath As String, ByVal cTargetPath As String) As Boolean
            ' Existing target files are not overwritten, so meeting one ends the copy with False.
            Return CopyAllFiles(cSourcePath, cTargetPath, False)
        End Function

        ''' <summary>
        ''' get the size of the file in byte
        ''' </summary>
        Public Shared Function FileSize(ByVal cSourcePathNm As String) As Long
            ' A missing file, or a path that names a folder, yields 0 rather than an error.
            If System.IO.File.Exists(cSourcePathNm) Then
                FileSize = My.Computer.FileSystem.GetFileInfo(cSourcePathNm).Length
            Else
                FileSize = 0
            End If
        End Function

        Public Shared Function FileSizeAll(ByVal cSourcePath As String) As Long
            FileSizeAll = 0
            ' Sums the byte lengths of all files in the tree. On an error the total gathered so
            ' far is returned, which is 0 if listing the folder itself fails.
            Try
                For Each sFile In My.Computer.FileSystem.GetFiles(
                                cSourcePath,
                                FileIO.SearchOption.SearchAllSubDirectories, "*.*")
                    FileSizeAll += My.Computer.FileSystem.GetFileInfo(sFile).Length
                Next
            Catch ex As Exception

            End Try
        End Function

        Public Shared Sub MoveFast(ByVal source As String, ByVal destination As String)
            ' 2 ^ 20 is a Double, converted here to the Integer 1048576 (1 MB). Each stream gets
            ' twice that as its internal buffer.
            Dim BufferSize As Integer = (2 ^ 20) 'i ll chose 1 MB to improve performances with big files
            Dim buffer(BufferSize - 1) As Byte
            ' FileShare.None locks the source, and later the destination, against all other access
            ' while the copy runs.
            Dim InputStream As New FileStream(source, FileMode.Open, FileAccess.Read, FileShare.None, BufferSize * 2)
            Dim OutputStream As FileStream = Nothing
            Try
                Dim Reader As New BinaryReader(InputStream)
                ' FileMode.Create overwrites an existing destination file.
                OutputStream = New FileStream(destination, FileMode.Create, FileAccess.Write, FileShare.None, BufferSize * 2)
                Dim Writer As New BinaryWriter(OutputStream)

                ' Chunks of up to 1 MB are copied until Read returns 0 at the end of the file.
                ' Only the bytes actually read are written, so the last partial chunk is not
                ' padded.
                While True
                    Dim Read As Integer = Reader.Read(buffer, 0, BufferSize)
                    If Read = 0 Then Exit While
                    Writer.Write(buffer, 0, Read)
                End While

                Writer.Close()
                Reader.Close()
            Finally
                If OutputStream IsNot Nothing Then OutputStream.Close()
                InputStream.Close()
            End Try

            ' The source is deleted only after the copy loop finished without an exception. On
            ' failure it remains, and the destination may be partly written.
            File.Delete(source)
        End Sub

        Public Shared Sub CopyFast(ByVal source As String, ByVal destination As String)
            ' Same chunked copy, buffer sizes and locking as MoveFast, but the source is kept.
            Dim BufferSize As Integer = (2 ^ 20) 'i ll chose 1 MB to improve performances with big files
            Dim buffer(BufferSize - 1) As Byte
            Dim InputStream As New FileStream(source, FileMode.Open, FileAccess.Read, FileShare.None, BufferSize * 2)
            Dim OutputStream As FileStream = Nothing
            Try
                Dim Reader As New BinaryReader(InputStream)
                OutputStream = New FileStream(destination, FileMode.Create, FileAccess.Write, FileShare.None, BufferSize * 2)
                Dim Writer As New BinaryWriter(OutputStream)

                While True
                    Dim Read As Integer = Reader.Read(buffer, 0, BufferSize)
                    If Read = 0 Then Exit While
                    Writer.Write(buffer, 0, Read)
                End While

                Writer.Close()
                Reader.Close()
            Finally
                If OutputStream IsNot Nothing Then OutputStream.Close()
                InputStream.Close()
            End Try
        End Sub

        Public Shared Function DataBackupPath(ByVal co_code As String, Optional ByVal path As String = "") As String
            ' co_code must not be Nothing. With an empty code the path argument is returned
            ' unchanged. With a code and no explicit path, the folder is built from RootDataPath &
            ' "BackUp" and then the code, each step passed through AddBs. A non-empty path
            ' argument always wins.
            If co_code.Length > 0 Then
                If Not path.Length > 0 Then
                    path = oLIB.AddBs(oLIB.AddBs(SystemData.Master.RootDataPath & "BackUp") & co_code)
                End If
            End If
            Return path
        End Function
        Public Shared Function DataBackupPath() As String
            ' Uses the current company code, so the result changes whenever that code changes.
            Return DataBackupPath(SystemData.Company.Master.CurCode, "")
        End Function

        Public Shared Function FileDateTime(ByVal fileNm As String) As Date
            Return oLIB.GetFileDateTime(fileNm)
        End Function

        Public Shared Function FileToStr(ByVal cFileName As String) As String

            Dim objReader As System.IO.StreamReader
            ' OpenText reads the file as UTF-8 text. A missing file throws to the caller.
            objReader = System.IO.File.OpenText(cFileName)
            Dim cbuff As String = objReader.ReadToEnd
            objReader.Close()
            Return cbuff
        End Function

#End Region

#Region "Windows Explorers"
        ''' <summary>
        ''' will open windows explorer to the specific path
        ''' </summary>
        ''' <param name="path">path to open explorer</param>
        Public Shared Sub OpenExplorer(path As String)
            ' An empty path does nothing. Otherwise the folder, after AddBs, is handed to
            ' Process.Start, which lets the shell open it.
            If Not IsEmpty(path) Then
                System.Diagnostics.Process.Start(ModuleSystem.AddBs(path))
            End If
        End Sub

        ''' <summary>
        ''' will open windows explorer to the specific path and select the file
        ''' </summary>
        ''' <param name="path">path to open explorer</param>
        ''' <param name="file">file name to be selected</param>
        ''' <param name="winStyle">window style</param>
        Public Shared Function OpenExplorer(path As String, file As String,
                                             Optional winStyle As AppWinStyle = AppWinStyle.NormalFocus) As Integer
            If Not IsEmpty(path) And Not IsEmpty(file) Then
                ' The "/select," argument makes explorer open the folder with the file
                ' highlighted. Shell does not wait, because Wait is False, and returns the new
                ' process id; -1 means path or file was empty.
                Return Shell("explorer /select, " & ModuleSystem.AddBs(path) & file, winStyle, False)
            Else
                Return -1
            End If
        End Function

#End Region

#Region "Copy Directory deep"

        Public Shared Sub DeepCopy(ByVal sourcePath As String,
                                                ByVal targetPath As String,
                                                Optional ByVal callingForm As Form = Nothing)
            ' The wait indicator runs for the whole copy and is stopped in Finally, so an
            ' exception during the copy still removes it. Only the source path is passed through
            ' AddBs; the target is used as given.
            ZENVAREX.WaitThermo.Start()
            Try
                If callingForm IsNot Nothing Then callingForm.Activate()
                DeepCopy(New DirectoryInfo(ModuleSystem.AddBs(sourcePath)),
                                   New DirectoryInfo(targetPath))
            Finally
                ZENVAREX.WaitThermo.Stop(Nothing)
            End Try
        End Sub

        Public Shared Sub DeepCopy(ByVal source As DirectoryInfo, ByVal target As DirectoryInfo)
            ' Copy each subdirectory using recursion.
            Dim diSourceSubDir As DirectoryInfo
            ' Recursion is depth-first: each target subfolder is created under the current target
            ' folder before its contents are copied, and the files of the current folder follow
            ' the subfolders.
            For Each diSourceSubDir In source.GetDirectories
                DeepCopy(diSourceSubDir, target.CreateSubdirectory(diSourceSubDir.Name))
            Next
            ' Copy each file
            Dim fiSourceFile As FileInfo
            For Each fiSourceFile In source.GetFiles
                ZENVAREX.WaitThermo.UpdateMessage = "Copying ... " & fiSourceFile.Name
                ' Each file name is shown on the wait indicator, and CopyTo with True overwrites
                ' existing target files.
                fiSourceFile.CopyTo(System.IO.Path.Combine(target.FullName, fiSourceFile.Name), True)
            Next

        End Sub

#End Region

    End Class
    Friend Class Maintenance

        ''' <summary>
        ''' this function to generating the guid 
        ''' </summary>
        Public Shared Function genGUID() As String
            ' Builds a 36-character id. The first 18 digits are local time from year down to
            ' ten-thousandths of a second. Then come the last 18 characters of a standard GUID
            ' string, starting at index 18 with the hyphen before its fourth group, for example
            ' "-89ab-0123456789ab". As text, ids sort by creation time while the clock moves
            ' forward, and the GUID part keeps apart ids made in the same instant.
            Return Now.ToString("yyyyMMddHHmmssffff") & System.Guid.NewGuid().ToString.Substring(18, 18)
        End Function

        Public Shared Function getGUID(ByVal bHisabType As Boolean) As String
            ' True gives the time-prefixed form from genGUID and False a plain hyphenated GUID;
            ' both are 36 characters long.
            If bHisabType Then
                Return genGUID.ToString
            Else
                Return System.Guid.NewGuid().ToString
            End If
        End Function
    End Class
    Public Class Msg

        Private Shared FontSize_v As Single = 10
        Public Shared Property FontSize() As Single
            Get
                Return FontSize_v
            End Get
            Set(ByVal value As Single)
                ' Sizes below 8 fall back to 10, so 6 becomes 10 while 8 stays 8.
                If value < 8 Then value = 10
                FontSize_v = value
            End Set
        End Property

        Private Shared FontStyle_v As FontStyle = FontStyle.Regular
        Public Shared Property FontStyle() As FontStyle
            Get
                Return FontStyle_v
            End Get
            Set(ByVal value As FontStyle)
                FontStyle_v = value
            End Set
        End Property

        ''' <summary>
        ''' This is the colour GetFrmMSG restores after each message.
        ''' </summary>
        Private Shared ReadOnly FontColorDefault As Color = Color.Black
        Private Shared FontColor_v As Color = FontColorDefault
        Public Shared Property FontColor() As Color
            Get
                Return FontColor_v
            End Get
            Set(ByVal value As Color)
                FontColor_v = value
            End Set
        End Property

        Private Shared FillColor_v As Color = Color.White
        Public Shared Property FillColor() As Color
            Get
                Return FillColor_v
            End Get
            Set(ByVal value As Color)
                ' Color.Empty is replaced by white, so the form is never given an empty fill.
                If value = Color.Empty Then value = Color.White
                FillColor_v = value
            End Set
        End Property

        ''' <summary>
        ''' Size.Empty means no size request, and the form keeps its designer size.
        ''' </summary>
        Private Shared Size_v As Size = Size.Empty
        Public Shared Property Size() As Size
            Get
                Return Size_v
            End Get
            Set(ByVal value As Size)
                Size_v = value
            End Set
        End Property

        Private Shared Function GetFrmMSG(ByVal MsgText As String,
                                         ByVal title As String,
                                         ByVal btn As eMsgBtns,
                                         ByVal icon As eMsgIcon,
                                         ByVal defaBtn As eMsgBtnDefault,
                                         ByVal newLoc As Object) As frmMSG

            Dim msgForm As New frmMSG
            With msgForm
                With .Label1
                    .Font = New Font("Tahoma", FontSize, FontStyle)
                    .ForeColor = FontColor
                End With
                ' Each dimension only grows: the larger of the requested value and the form's own
                ' is used. A 300x150 form with Size set to 400x100 becomes 400x150.
                If Size <> Size.Empty Then
                    Dim w As Integer = 0, h As Integer = 0
                    If Size.Width > .Size.Width Then
                        w = Size.Width
                    Else
                        w = .Size.Width
                    End If
                    If Size.Height > .Size.Height Then
                        h = Size.Height
                    Else
                        h = .Size.Height
                    End If
                    Dim newSize As New Size(w, h)
                    If newSize <> Size.Empty Then
                        .Size = newSize
                    End If
                End If
                .Label1.Text = MsgText
                .Title = title
                .ButtonSet = btn
                .IconSet = icon
                .DefaultButtonSet = defaBtn
                ' A location is applied only when one is given; otherwise the form's own start
                ' position stands.
                If newLoc IsNot Nothing Then
                    SetFormLocation(msgForm, newLoc, 0)
                End If
                .Border.InnerFillColor.FillColor = FillColor
            End With
            ' All style settings return to their defaults once a form is built. They must be set
            ' right before the Show call they are meant for and never carry over to the next
            ' message.
            FontSize = 10
            FontStyle = FontStyle.Regular
            FontColor = FontColorDefault
            FillColor = Color.White
            Size = Size.Empty
            Return msgForm
        End Function

        Public Overloads Shared Function Show(ByVal MsgText As String,
                                           ByVal title As String,
                                           ByVal btn As eMsgBtns,
                                           ByVal icon As eMsgIcon,
                                           ByVal defaBtn As eMsgBtnDefault,
                                           ByVal newLoc As Object) As eYesNoANS

            Dim msgForm As frmMSG = GetFrmMSG(MsgText, title, btn, icon, defaBtn, newLoc)

            With msgForm
                .ShowDialog()
                ' The result is read from ResponseResult after the modal loop ends, and only then
                ' is the form disposed.
                Show = .ResponseResult
                .Dispose()
            End With
            msgForm = Nothing
        End Function

        Public Overloads Shared Function Show(ByVal MsgText As String,
                                           ByVal title As String,
                                           ByVal btn As eMsgBtns,
                                           ByVal icon As eMsgIcon,
                                           ByVal defaBtn As eMsgBtnDefault) As eYesNoANS
            ' The shorter overloads each fill in a default and forward: YesNo buttons, no icon,
            ' the first button as default, and no location.
            Return Show(MsgText, title, btn, icon, defaBtn, Nothing)
        End Function
        Public Overloads Shared Function Show(ByVal MsgText As String,
                                           Optional ByVal title As String = "",
                                           Optional ByVal btn As eMsgBtns = eMsgBtns.YesNo,
                                           Optional ByVal icon As eMsgIcon = eMsgIcon.None) As eYesNoANS
            Return Show(MsgText, title, btn, icon, eMsgBtnDefault.Button1)
        End Function
        Public Overloads Shared Function Show(ByVal MsgText As String,
                                           ByVal title As String,
                                           ByVal btn As eMsgBtns) As eYesNoANS
            Return Show(MsgText, title, btn, eMsgIcon.None)
        End Function

        Public Overloads Shared Function Show(ByVal MsgText As String,
                                             ByVal title As String) As eYesNoANS
            Return Show(MsgText, title, eMsgBtns.YesNo, eMsgIcon.None)
        End Function
        Public Overloads Shared Function Show(ByVal MsgText As String) As eYesNoANS
            Return Show(MsgText, "")
        End Function

        ''' <summary>
        ''' give difference between message buttons
        ''' </summary>
        Public Enum eMsgBtns
            OK = 0
            OkCancel = 1
            YesNo = 2
        End Enum

        ''' <summary>
        ''' give difference an messages icon
        ''' </summary>
        Public Enum eMsgIcon
            None = 0
            Information = 1
            Question = 2
            Exclamation = 3
            StopIcon = 4
        End Enum

        ''' <summary>
        ''' give difference an button default in the message
        ''' </summary>
        Public Enum eMsgBtnDefault
            Button1 = 0
            Button2 = 1
        End Enum

    End Class
    Public Class MyProcess

        ''' <summary>
        ''' The Start and GetProcess methods below accept these values.
        ''' </summary>
        Enum eProcessType
            ControlPanel
            MyComputer
            NetworkPlaces
            RecycleBin
        End Enum


        Public Shared Sub Start(ByVal type As eProcessType)
            Dim target As New Process
            Select Case type
                Case eProcessType.ControlPanel
                    ' Control Panel is started through control.exe, while the other types open
                    ' Explorer with a shell namespace string. The process is started at once and
                    ' the object is not kept.
                    target.StartInfo = New ProcessStartInfo("control.exe")
                Case eProcessType.MyComputer
                    target.StartInfo = New ProcessStartInfo("Explorer.exe", MyComputer())
                Case eProcessType.NetworkPlaces
                    target.StartInfo = New ProcessStartInfo("Explorer.exe", "::{208D2C60-3AEA-1069-A2D7-08002B30309D}")
                Case eProcessType.RecycleBin
                    target.StartInfo = New ProcessStartInfo("Explorer.exe", "::{645FF040-5081-101B-9F08-00AA002F954E}")
            End Select
            target.Start()
        End Sub

        Public Shared Function GetProcess(ByVal type As eProcessType) As Process
            ' Only prepares an unstarted Process running Explorer.exe with the string from
            ' ReturnCommand, for all four types including ControlPanel. The caller decides when to
            ' start it and owns the object.
            Dim command As String = ReturnCommand(type)
            Dim target As New Process
            target.StartInfo = New ProcessStartInfo("Explorer.exe", command)
            Return target
        End Function

        Private Shared Function ReturnCommand(ByVal type As eProcessType) As String
            Dim command As String = String.Empty
            Select Case type
                Case eProcessType.ControlPanel
                    command = ControlPanel()
                Case eProcessType.MyComputer
                    command = MyComputer()
                Case eProcessType.NetworkPlaces
                    command = NetworkPlaces()
                Case eProcessType.RecycleBin
                    command = RecycleBin()

            End Select
            Return command
        End Function

        Private Shared Function MyComputer() As String
            Return "::{20d04fe0-3aea-1069-a2d8-08002b30309d}"
        End Function

        Private Shared Function RecycleBin() As String
            Return "::{645FF040-5081-101B-9F08-00AA002F954E}"
        End Function

        Private Shared Function ControlPanel() As String
            ' The literal "\\" in Visual Basic is two backslashes, joining two namespace strings
            ' into one argument. The first part equals the MyComputer string apart from letter
            ' case.
            Return "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}\\::{21EC2020-3AEA-1069-A2DD-08002B30309D}"
        End Function

        Private Shared Function NetworkPlaces() As String
            Return "::{208D2C60-3AEA-1069-A2D7-08002B30309D}"
        End Function

    End Class

    Partial Private NotInheritable Class Spell

    End Class
End Class
End Namespace
