' Lets the user choose a folder to act as the application server and stores that folder path as
' the only text of a file in the home directory. Loading builds the file path, fills the labels
' and sets the button states. Choosing a folder checks it with chkAppServer and marks an unsaved
' change. Saving writes the path, or deletes the file when no folder is set, while Remove deletes
' the file at once. The bChnged flag, shared by these handlers, enables Save and triggers the save
' prompt on closing.
Namespace HisabSys
Friend Class frmAppServer
    Inherits oFormBase
    Dim cServerFile As String = ""
    ''' <summary>
    ''' Set only after a folder passes chkAppServer, and cleared when that check fails or a write
    ''' succeeds.
    ''' </summary>
    Dim bChnged As Boolean = False

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
    End Sub

    Private Sub frmAppServer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If bChnged Then
            If oLIB.Msg.Show("Save this changes ?" & vbCrLf & lblFolder.Text.ToString, "Application Server", oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question) = eYesNoANS.Yes Then
                save()
            End If
        End If
    End Sub

    Private Sub frmAppServer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The two values are joined directly, with no path separator added between them.
        cServerFile = SystemData.Master.HisabHome & SystemData.Master.app_server_TxtNm
        lblFolder.Text = SystemData.Master.DevLocTxt
        PictureBox1.Image = HisabSys.SystemData.Master.Logo
        Label2.Text = SystemData.Master.ProductName & ", v " & My.Application.Info.Version.ToString
        Label3.Text = My.Application.Info.Copyright
        Label2.Location = New Point(Label4.Location.X, Label2.Location.Y)
        Label6.Text = HisabSys.SystemData.Master.HisabHome

        myRefresh()
    End Sub

    Private Sub btnFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFolder.Click
        Dim oFD As New System.Windows.Forms.FolderBrowserDialog()
        With oFD
            .ShowNewFolderButton = False
            .Description = "Select the Application Server:"
        End With

        If oFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            lblFolder.Text = oFD.SelectedPath
            If SystemData.Master.chkAppServer(lblFolder.Text.ToString) Then
                bChnged = True
            Else
                ' Blanking a rejected folder leaves Save and Remove disabled when myRefresh runs
                ' below.
                lblFolder.Text = ""
                bChnged = False
            End If
        End If
        myRefresh()
    End Sub


    Private Sub save()
        Dim cAppServer As String = ""
        cAppServer = lblFolder.Text
        If cAppServer.Length > 0 Then
            If Not System.IO.File.Exists(cServerFile) Then
                ' Creating an empty file first guarantees the existence check below passes, so the
                ' write can run and bChnged can reset.
                Dim [oF] As System.IO.FileStream = System.IO.File.Create(cServerFile)
                [oF].Close()
            End If
            If System.IO.File.Exists(cServerFile) Then
                ' Passing False for append replaces any earlier contents with just the one path.
                My.Computer.FileSystem.WriteAllText(cServerFile, cAppServer, False)
                bChnged = False
            End If
        Else
            ' An empty folder means no server, so the stored file is removed instead of written.
            If System.IO.File.Exists(cServerFile) Then
                System.IO.File.Delete(cServerFile)
            End If
        End If
    End Sub

    Private Sub myRefresh()
        Dim cAppServer As String = ""
        cAppServer = lblFolder.Text
        ' Save needs both a folder and a pending change, while Remove needs only a folder.
        btnSave.Enabled = cAppServer.Length > 0 AndAlso bChnged
        btnRemove.Enabled = cAppServer.Length > 0
        Me.Refresh()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        save()
        myRefresh()
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        If oLIB.Msg.Show("Sure to remove application server ?" & vbCrLf & lblFolder.Text.ToString, "Application Server", oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question) = eYesNoANS.Yes Then
            If System.IO.File.Exists(cServerFile) Then
                System.IO.File.Delete(cServerFile)
            End If
            lblFolder.Text = ""
            myRefresh()
        End If
    End Sub
End Class
End Namespace
