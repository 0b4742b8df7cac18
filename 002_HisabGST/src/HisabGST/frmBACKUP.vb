' Lists the SQL Server .bak backup files for the current company and lets the user create,
' restore, delete and annotate them. The list view is filled from the company's backup folder
' under the root data path, and BakFile and BakPath combine the single selected item with the
' save-path text box to address a file. A backup disables the form, calls the DDL backup with the
' chosen timeout and save path, refreshes the list, then trims old files. Restore, and deletion by
' key, depend on the user's admin role. Remarks are kept inside square brackets in the file name,
' added by right-click and removed with the R key.
Imports HisabSys
Imports HisabSys.ZENVAREX.Dialogs

Namespace HisabGST
Public Class frmBACKUP
    Inherits oFormBase


    ' EVENTS =====================================================================================
    Private Sub frmBACKUP_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' The list is read from the default company folder, and the save path defaults to that
        ' same folder until ChooseFolder changes it.
        mkListViewData()
        btnRestore.Enabled = lstViewCO1.SelectedItems.Count = 1 AndAlso SystemData.User.Role.IsAdminUsr
        txtSavePath.Text = oLIB.AddBs(SystemData.Master.RootDataPath & "BACKUP\" & SystemData.Company.Master.Info.Code)
    End Sub

    '==============================================================================================
    ' PROPERTIES
    Private ReadOnly Property BakFile() As String
        Get
            ' Returns the file name of the selected item, or an empty string when none or several
            ' are selected. Callers test Length > 0 before acting.
            If lstViewCO1.SelectedItems.Count = 1 Then
                Return lstViewCO1.SelectedItems.Item(0).SubItems(0).Text.ToString
            End If
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Callers join this to BakFile by plain concatenation, so the text must end with a separator,
    ''' as AddBs provides at load and in ChooseFolder.
    ''' </summary>
    Private ReadOnly Property BakPath() As String
        Get
            Return txtSavePath.Text.ToString
        End Get
    End Property
    '
    Private Sub mkListViewData()
        ' Clearing first makes each call a full rebuild. A missing folder leaves the list empty.
        lstViewCO1.Items.Clear()

        Dim mkpath = oLIB.AddBs(SystemData.Master.RootDataPath & "BACKUP\" & SystemData.Company.Master.Info.Code)
        If IO.Directory.Exists(mkpath) Then
            Dim di As New IO.DirectoryInfo(mkpath)
            Dim aryFi As IO.FileInfo() = di.GetFiles("*.bak")
            Dim fi As IO.FileInfo

            For Each fi In aryFi
                Dim ITM As New ListViewItem
                ITM.Text = fi.Name.ToString
                ' The size is shown in KB with no decimals, e.g. 1,536,000 bytes / 1024 = 1500,
                ' displayed as "1,500".
                ITM.SubItems.Add((fi.Length / 1024).ToString("N0"))
                lstViewCO1.Items.Add(ITM)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Same listing for any folder. After the call the list shows that folder instead of the
    ''' default one.
    ''' </summary>
    Private Sub mkListViewData(fullpath As String)
        lstViewCO1.Items.Clear()
        If IO.Directory.Exists(fullpath) Then
            Dim di As New IO.DirectoryInfo(fullpath)
            Dim aryFi As IO.FileInfo() = di.GetFiles("*.bak")
            Dim fi As IO.FileInfo

            For Each fi In aryFi
                Dim ITM As New ListViewItem
                ITM.Text = fi.Name.ToString
                ITM.SubItems.Add((fi.Length / 1024).ToString("N0"))
                lstViewCO1.Items.Add(ITM)
            Next
        End If
    End Sub




    '==============================================================================================
    Private Sub lstViewCO1_DoubleClick(sender As Object, e As System.EventArgs) Handles lstViewCO1.DoubleClick
        ' PerformClick has no effect while the button is disabled, so a double-click restores only
        ' under the same rules as the button.
        btnRestore.PerformClick()
    End Sub
    Private Sub lstViewCO1_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lstViewCO1.KeyUp
        If e.KeyValue = Keys.Delete Then
            If SystemData.User.Role.IsAdminUsr Then
                DelBakInfo()
            Else
                Msg.Show("You have no authority to delete the backup info." & "(" & lstViewCO1.CountText & "):" & vbCrLf & vbCrLf & BakFile, "REMOVE BACKUP", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Information)
            End If
        ElseIf e.KeyValue = Keys.R AndAlso lstViewCO1.SelectedItems.Count = 1 Then
            Dim SelectedFileName = lstViewCO1.SelectedItems(0).SubItems(0).Text.ToString
            ' Acts only when the name holds "[". The text before the first "[" becomes the new
            ' name, e.g. "ACME_01[pre close].bak" gives "ACME_01", which is passed to ForceExt
            ' with "bak".
            Dim StartPosn = SelectedFileName.IndexOf("[")
            If StartPosn > -1 Then
                Dim RemPart = oLIB.Strings.PartBetween(SelectedFileName, "[", "]", True)
                Dim str = SelectedFileName & vbCrLf & vbCrLf _
                & "Want to remove the extended part of name ?" & vbCrLf & RemPart
                oLIB.Msg.FontSize = 12
                If Msg.Show(str, Me.Text, oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button2) = eYesNoANS.Yes Then
                    Dim bakpath = oLIB.Files.DataBackupPath.ToString
                    If bakpath.Length > 0 Then
                        Dim validStr = oLIB.Files.ForceExt(SelectedFileName.Substring(0, SelectedFileName.IndexOf("[")), "bak")

                        ' The rename happens only if the file exists in DataBackupPath. The
                        ' selected position is saved and reapplied after the list is rebuilt.
                        If IO.File.Exists(bakpath & SelectedFileName) Then
                            Dim idx = lstViewCO1.SelectedIndex
                            My.Computer.FileSystem.RenameFile(bakpath & SelectedFileName, validStr)
                            mkListViewData()
                            If idx > -1 Then lstViewCO1.SelectedIndex = idx
                        End If
                    End If
                End If
            End If

        End If
    End Sub
    Private Sub DelBakInfo()
        ' Does nothing without a single selection. The second button (No) is the default, so
        ' pressing Enter does not delete. The list is refreshed only when DelFile reports success.
        If BakFile.Length > 0 Then
            oLIB.Msg.FontColor = Color.Red
            oLIB.Msg.FontSize = 12
            If Msg.Show("Want to remove the backup info." & "(" & lstViewCO1.CountText & "):" & vbCrLf & vbCrLf & BakFile, "REMOVE BACKUP", oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button2) = eYesNoANS.Yes Then
                If oLIB.Files.DelFile(BakPath & BakFile) Then
                    mkListViewData()
                End If
            End If
        End If
    End Sub
    '
    Private Sub lstViewCO1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstViewCO1.SelectedIndexChanged

        If lstViewCO1.SelectedItems.Count = 1 Then
            Dim itm As ListViewItem = lstViewCO1.SelectedItems(0)

            ' Shows the name with its position, e.g. the third of 7 items gives "name (3/7)".
            txtSELECTED1.Text = itm.SubItems(0).Text.ToString.Trim & " (" & (lstViewCO1.SelectedIndex + 1).ToString & "/" & lstViewCO1.Items.Count.ToString & ")"
            ' The R hint appears only for names carrying a bracketed remark, matching the check in
            ' the KeyUp handler.
            If txtSELECTED1.Text.Contains("[") Then
                SystemData.HisabStatusBar.SetMsgText("Right-click to add remark | Press R to remove remark | Press DEL to delete this bak file", False)
            Else
                SystemData.HisabStatusBar.SetMsgText("Right-click to add remark | Press DEL to delete this bak file", False)
            End If
            itm = Nothing
        Else
            txtSELECTED1.Text = ""
        End If

        ' Re-evaluated on every selection change, so restore stays tied to a single selection and
        ' the admin role.
        btnRestore.Enabled = lstViewCO1.SelectedItems.Count = 1 AndAlso SystemData.User.Role.IsAdminUsr
    End Sub
    '
    Private Sub lstViewCO1_LostFocus(sender As Object, e As System.EventArgs) Handles lstViewCO1.LostFocus
        SystemData.HisabStatusBar.SetMsgText(False)
    End Sub
    '
    '==============================================================================================
    Private Sub btnBackup_Click(sender As System.Object, e As System.EventArgs) Handles btnBackup.Click
        ' The form stays disabled while the backup runs and is re-enabled at the end, whether or
        ' not the backup succeeded.
        Me.Enabled = False

        Dim cocode = SystemData.Company.Master.Info.Code
        Dim timOut As Integer = CType(txtTimOut1.Value, Integer)

        Dim warns = ""
        If DataMaster.oSQL.DDL.DatabaseBakup(cocode, timOut, warns, txtSavePath.Text.ToString) Then
            ' The list is refreshed before trimming, so its count includes the new file.
            Me.Activate()
            mkListViewData()
            Msg.Show("Successfully completed the server Database backup.", "DATABASE BACK UP", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Information)
            ' Trimming runs in order: the default folder keeps 5 files, then the save path keeps
            ' 2. Afterwards the list shows the save-path folder.
            If DelExcessBackFile() Then
                mkListViewData()
            End If
            If DelExcessBackFile(txtSavePath.Text.ToString) Then
                mkListViewData(txtSavePath.Text.ToString)
            End If
        End If
        Me.Enabled = True
    End Sub
    Private Sub btnRestore_Click(sender As System.Object, e As System.EventArgs) Handles btnRestore.Click
        If BakFile.Length > 0 Then
            oLIB.Msg.FontSize = 12
            If Msg.Show("Restore data from the backup" & "(" & lstViewCO1.CountText & "):" & vbCrLf & vbCrLf & BakFile, "DATABASE RESTORE", oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button2) = eYesNoANS.Yes Then
                Me.Enabled = False

                ' The selected name and the save-path text are passed as the file and its folder.
                ' On success, the local user role is reset for the changed company data.
                If DataMaster.oSQL.DDL.RestoreDatabase(SystemData.Company.Master.Info.Code, BakFile, CType(txtTimOut1.Value, Integer), True, BakPath) Then
                    LocalUsrRole.ResetByCompanyChanged()
                    Msg.Show("Successfully completed the server Database restore.", "DATABASE RESTORE", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Information)
                End If

                Me.Enabled = True
            End If
        End If
    End Sub
    '

    Private Function DelExcessBackFile() As Boolean
        ' Deletes the first numFiles - 5 entries in list order. For example, with 8 files i runs 0
        ' to 2, removing items 0, 1 and 2 and leaving 5. Returns True when anything was deleted,
        ' so the caller knows to refresh.
        Dim doD = False

        Dim maxFiles = 5
        Dim numFiles = lstViewCO1.Items.Count
        Dim backupPath = oLIB.AddBs(SystemData.Master.RootDataPath & "Backup\" & SystemData.Company.Master.Info.Code)

        If numFiles > maxFiles Then
            Dim i = 0
            For i = 0 To (numFiles - maxFiles - 1)
                IO.File.Delete(backupPath & lstViewCO1.Items.Item(i).Text)
                oLIB.Files.DelFile(BakPath & BakFile)
                doD = True
            Next
        End If
        Return doD
    End Function
    ''' <summary>
    ''' Lists the given folder first, then keeps 2 files. For example, with 4 files i runs 0 to 1.
    ''' </summary>
    Private Function DelExcessBackFile(fileFullPath As String) As Boolean
        Dim doD = False

        mkListViewData(fileFullPath)


        Dim maxFiles = 2
        Dim numFiles = lstViewCO1.Items.Count

        If numFiles > maxFiles Then
            Dim i = 0
            For i = 0 To (numFiles - maxFiles - 1)
                IO.File.Delete(fileFullPath & lstViewCO1.Items.Item(i).Text)
                oLIB.Files.DelFile(BakPath & BakFile)
                doD = True
            Next
        End If
        Return doD
    End Function

    Private Sub lstViewCO1_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstViewCO1.MouseClick
        ' InputBox returns an empty string on Cancel, so nothing happens then. Brackets are
        ' stripped from the remark so the name holds only one bracket pair, e.g. "ACME_01.bak"
        ' with "pre close" becomes "ACME_01[pre close].bak".
        If e.Button = System.Windows.Forms.MouseButtons.Right AndAlso lstViewCO1.SelectedItems.Count = 1 Then
            Dim SelectedFileName = lstViewCO1.SelectedItems(0).SubItems(0).Text.ToString
            If SelectedFileName.Length > 0 Then
                Dim remark = InputBox("(" & SelectedFileName.ToString & ")", "ADD YOUR REMARKS", "")
                If remark.Length > 0 Then
                    remark = remark.Replace("[", "").Replace("]", "")
                    Dim bakpath = oLIB.Files.DataBackupPath.ToString
                    If bakpath.Length > 0 Then
                        Dim validStr = oLIB.Files.ForceExt(oLIB.Files.JustStem(SelectedFileName) & "[" & remark & "]", "bak")
                        If IO.File.Exists(bakpath & SelectedFileName) Then
                            Dim idx = lstViewCO1.SelectedIndex
                            My.Computer.FileSystem.RenameFile(bakpath & SelectedFileName, validStr)
                            mkListViewData()
                            If idx > -1 Then lstViewCO1.SelectedIndex = idx
                        End If
                    End If
                End If
            End If
        End If
    End Sub



    Public Sub ChooseFolder()
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Builds "<chosen>\BACKUP\<company code>\". Only the text box changes, and the list is
            ' not refreshed.
            txtSavePath.Text = oLIB.AddBs(oLIB.AddBs(FolderBrowserDialog1.SelectedPath.ToString) & "BACKUP\" & SystemData.Company.Master.Info.Code)
        End If
    End Sub
    Private Sub CButton1_Click(sender As System.Object, e As System.EventArgs) Handles CButton1.Click
        ChooseFolder()
    End Sub
End Class
End Namespace
