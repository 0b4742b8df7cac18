' Manages picture documents attached to one record of another table. The caller sets the four
' myRef_ properties before the form loads, and the navigator then shows only the Documents rows
' whose Ref_hID_Value equals myRef_HID. The oAEM1 controller drives adding, editing and deleting.
' Picking a .jpg fills strPhoto and PictureBox1. On save, a Documents row is inserted or its
' FileTitle is updated. The picked file is then copied into the server's Documents folder, and a
' 450x356 JPEG is written to its photos folder, both named by the row's hGUID. Navigating reloads
' the preview from photos, and Download copies the Documents copy to the desktop.
Imports System.ComponentModel
Imports HisabSys
Imports HisabSys.AEM
Imports HisabSys.DataMaster
Imports HisabSys.SystemData
Imports HisabSys.oLIB
Imports HisabSys.oLIB.Strings

Namespace HisabGST
Public Class frmDocuments
    Inherits oFormBase
    ''' <summary>
    ''' The navigator fills this binding source with Documents rows. txtTitle is bound to its
    ''' FileTitle, and the handlers read obs.Current("hGUID") to name the files of the row being
    ''' shown.
    ''' </summary>
    Dim obs As New BindingSource
    ''' <summary>
    ''' Holds the key generated for a new row, and is used only while OnAddSave runs.
    ''' </summary>
    Dim strhGUID As String = ""
    ''' <summary>
    ''' Full path of the file picked in the dialog. When it is empty, no picture has been chosen and
    ''' save_picture, update_picture and save_document write no files. FileOk sets it and btnClear
    ''' empties it.
    ''' </summary>
    Dim strPhoto As String = ""


    ''' <summary>
    ''' These must be set before Load, because Load filters on myRef_HID and OnAddSave writes all
    ''' four into the new row; myRef_GUID is stored in Ref_Field_Value.
    ''' </summary>
    Public Property myRef_Table As String
    Public Property myRef_Field As String
    Public Property myRef_HID As Integer
    Public Property myRef_GUID As String


    ''' <summary>
    ''' Registers the buttons oAEM1 manages and binds txtTitle once, before any rows are loaded.
    ''' </summary>
    Private Sub frmDocuments_DE() Handles Me.DE
        Try

            Me.CancelButton = btnExit

            With oAEM1
                .setTagInvert(btnPrint)
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .setTagInvert(btnDownload)
                .CancelByEsc = True
            End With

            ' Binding through obs makes txtTitle follow whichever row the navigator makes current.
            Call oLIB.DataManage.SetBIND(txtTitle, obs, "FileTitle")

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub JournalEntry_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            With RecNavigator1
                .SetConnString()
                ' Limits the rows to the referenced record. For example, myRef_HID = 42 gives
                ' "Ref_hID_Value =42", and a property left unset gives "Ref_hID_Value =0".
                .TableParent.Filter = "Ref_hID_Value =" + _myRef_HID.ToString

                .SetPARENT(obs, "Documents", "hID")

            End With
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub oAEM1_BeforeDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        Try

            ' Cancelling the event stops oAEM1 from going on with the delete when there is no row
            ' to delete.
            If obs.Count > 0 Then
            Else
                MessageBox.Show("No record")
                e.Cancel = True
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try

            If oAEM1.addmode Then

            Else
            End If

            ' The picker buttons are shown only while adding or editing; OnCancel and
            ' AfterNavigation hide them again.
            btnBrowFile.Visible = True
            btnClear.Visible = True

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim bValid As Boolean = False

            ' Only the title is required, so a row can be saved with no picture picked; such a row
            ' gets no files on disk.
            If txtTitle.Text.ToString = "" Then
                oLIB.Msg.Show("Title Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                bValid = False
                txtTitle.Focus()
            Else
                bValid = True
            End If

            ' Setting Cancel to True keeps the form in edit mode so the user can correct the
            ' title.
            e.Cancel = Not bValid

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


    Private Sub oAEM1_OnAddSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave

        Try

            Dim sTable, sField, sCriteria As String

            sTable = "Documents"
            sField = "hGUID,FileTitle,Ref_Table,Ref_Field,Ref_hID_Value,Ref_Field_Value,StorageLocation,FileType,FileExtension,UploadTime"
            ' A fresh GUID ties together the database row, the Documents copy and the photos JPEG.
            strhGUID = GUIDs.GUID


            ' The values follow the column order in sField. Strings go through ToSave, while
            ' Ref_hID_Value is appended as a bare number. FileType and FileExtension are fixed
            ' text, not taken from the picked file. UploadTime holds Master.Default_dt as a long
            ' date string, so it carries no time of day.
            sCriteria = ToSave(strhGUID) & "," & ToSave(txtTitle.Text.ToString) & "," & ToSave(_myRef_Table) & "," & ToSave(_myRef_Field) & "," & _myRef_HID.ToString & "," & ToSave(_myRef_GUID) & "," & ToSave("Documents") & "," & ToSave("jepg") & "," & ToSave("jepg") & "," & ToSave(Master.Default_dt.ToLongDateString)

            Call oSQL.Run.InsertCommand(sTable, sField, sCriteria)

            ' The copy must run first, because save_picture deletes the file at strPhoto; in the
            ' reverse order, save_document would have nothing left to copy.
            save_document(strhGUID.ToString)
            save_picture(strhGUID)

            strhGUID = ""

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub oAEM1_BeforeEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        Try
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnEditSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave

        Try

            Dim oUS As New HisabSys.sUpdateSQL

            oUS.TABLEc = "Documents"
            ' Only the title changes in the row.
            oUS.SETc = oLIB.GetExpr("FileTitle", txtTitle.Text.ToString, eDataType.Strings)
            oUS.WHEREc = "hGUID=" + ToSave(obs.Current("hGUID").ToString)
            oSQL.Run.UpdateCommand(oUS.GetSql, eConnString.BussinessOrData)

            ' The picture files are keyed by the current row's existing hGUID rather than a new
            ' GUID, so the row and its files stay matched.
            update_picture(obs.Current("hGUID").ToString)
            strhGUID = ""

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    Private Sub oAEM1_OnDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel

    End Sub
    Private Sub oAEM1_OnCancel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnCancel
        ' Leaving add or edit mode hides the picker buttons, but leaves strPhoto and the preview
        ' as they were.
        btnBrowFile.Visible = False
        btnClear.Visible = False
    End Sub
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click

    End Sub

    Private Sub btnBrowFile_Click(sender As Object, e As EventArgs) Handles btnBrowFile.Click
        Try
            With OpenFileDialog1
                .Title = "Please Select a Picture File"
                .DefaultExt = "*.jpg"
                ' Only .jpg files are offered. The photos file is always written as JPEG, and
                ' btnDownload looks only for <hGUID>.jpg.
                .Filter = "Picture Files | *.jpg"
                .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyPictures
                .Multiselect = False
                ' The dialog's result is ignored; the work happens in FileOk, which is raised only
                ' when the user confirms a file.
                .ShowDialog()
            End With

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub OpenFileDialog1_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        Try
            ' This stream is only closed, never read; the image is loaded by path with
            ' Image.FromFile below.
            Dim strStream As System.IO.Stream = OpenFileDialog1.OpenFile
            strPhoto = OpenFileDialog1.FileName.ToString

            ' Disposing the previous image releases its resources before the new picture replaces
            ' it.
            If Not PictureBox1.Image Is Nothing Then PictureBox1.Image.Dispose()
            PictureBox1.Image = Nothing
            PictureBox1.Image = System.Drawing.Image.FromFile(OpenFileDialog1.FileName.ToString)

            If strStream IsNot Nothing Then
                strStream.Close()

            End If
            ' Focus moves to the title so the user can enter it before saving.
            txtTitle.Focus()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click

        ' With strPhoto empty, the save handlers still write the row but skip all file writing.
        strPhoto = ""
        PictureBox1.Image = Nothing

    End Sub
    ''' <summary>
    ''' Ensures the photos folder exists, even when no picture was picked. If one was picked, it
    ''' scales the preview to a fixed 450x356 and writes it as photos\&lt;picname&gt;.jpg.
    ''' </summary>
    Private Sub save_picture(picname As String)
        Try

            Dim strServerPath As String = Master.MyServer & "photos\"
            If Not System.IO.Directory.Exists(strServerPath) Then
                System.IO.Directory.CreateDirectory(strServerPath)
            End If

            If strPhoto <> "" Then

                Dim file As System.IO.FileInfo = New System.IO.FileInfo(strPhoto)
                Dim extension As String = System.IO.Path.GetExtension(strPhoto)
                Dim middleWidth As Integer = PictureBox1.Image.Width / 2
                Dim middleHeight As Integer = PictureBox1.Image.Height / 2


                ' Drawing into the full bitmap stretches the whole image without keeping its
                ' proportions; for example, 1200x800 becomes 450x356.
                Dim bmp As System.Drawing.Bitmap = New System.Drawing.Bitmap(450, 356)

                Using graphic As Graphics = Graphics.FromImage(bmp)
                    graphic.DrawImage(PictureBox1.Image, 0, 0, bmp.Width, bmp.Height)
                End Using

                ' From here on, the preview shows the scaled bitmap rather than the loaded file.
                PictureBox1.Image = bmp
                ' The JPEG is written only when the picked file still exists. That file is deleted
                ' first, and Save sits in Finally, so it runs even when Delete throws; the Delete
                ' error is discarded without a message.
                If System.IO.File.Exists(strPhoto) Then
                    Try

                        System.IO.File.Delete(strPhoto)

                    Catch ex As Exception

                    Finally
                        bmp.Save(System.IO.Path.GetFullPath(strServerPath & picname & ".jpg"), System.Drawing.Imaging.ImageFormat.Jpeg)
                    End Try

                End If

            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Repeats the steps of save_picture for an existing row, and also calls save_document from the
    ''' same Finally block, after the picked file has been deleted.
    ''' </summary>
    Private Sub update_picture(picname As String)
        Try

            Dim strServerPath As String = Master.MyServer & "photos\"
            If Not System.IO.Directory.Exists(strServerPath) Then
                System.IO.Directory.CreateDirectory(strServerPath)
            End If

            If strPhoto <> "" Then

                Dim file As System.IO.FileInfo = New System.IO.FileInfo(strPhoto)
                Dim extension As String = System.IO.Path.GetExtension(strPhoto)
                Dim middleWidth As Integer = PictureBox1.Image.Width / 2
                Dim middleHeight As Integer = PictureBox1.Image.Height / 2

                Dim bmp As System.Drawing.Bitmap = New System.Drawing.Bitmap(450, 356)

                Using graphic As Graphics = Graphics.FromImage(bmp)
                    graphic.DrawImage(PictureBox1.Image, 0, 0, bmp.Width, bmp.Height)
                End Using

                PictureBox1.Image = bmp
                If System.IO.File.Exists(strPhoto) Then
                    Try

                        System.IO.File.Delete(strPhoto)

                    Catch ex As Exception

                    Finally
                        bmp.Save(System.IO.Path.GetFullPath(strServerPath & picname & ".jpg"), System.Drawing.Imaging.ImageFormat.Jpeg)
                        save_document(picname)
                    End Try

                End If

            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub delete_picture(picname As String)
        Try

            If System.IO.File.Exists(Master.MyServer & "photos\" & picname.ToString & ".jpg") Then
                Try
                    System.IO.File.Delete(Master.MyServer & "photos\" & picname.ToString & ".jpg")
                    If System.IO.File.Exists(Master.MyServer & "Documents\" & picname.ToString & ".jpg") Then
                        System.IO.File.Delete(Master.MyServer & "Documents\" & picname.ToString & ".jpg")
                    End If
                Catch ex As Exception

                End Try

                PictureBox1.Image = Nothing
                MsgBox("File Deleted")
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Loads the preview from photos\&lt;hGUID&gt;.jpg for the current row, and shows Download only
    ''' when that file exists. When obs is empty, the preview and Download are left as they were.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try

            If obs.Count > 0 Then

                If System.IO.File.Exists(Master.MyServer & "photos\" & obs.Current("hGUID").ToString & ".jpg") Then

                    Dim strFile As String = Master.MyServer & "photos\" & obs.Current("hGUID").ToString & ".jpg"

                    PictureBox1.Image = ZENVAREX.Images.GetSafeImage(strFile)

                    btnDownload.Visible = True
                Else
                    PictureBox1.Image = Nothing
                    btnDownload.Visible = False
                End If

            End If
            ' Navigating always ends picking, whether or not a row is current.
            btnBrowFile.Visible = False
            btnClear.Visible = False
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub updateFilestreamData(hGUID As String)
        Try
            strPhoto = OpenFileDialog1.FileName.ToString
            Dim file As System.IO.FileInfo = New System.IO.FileInfo(strPhoto)
            Dim extension As String = System.IO.Path.GetExtension(strPhoto)

            Dim fileSize As String = file.Length.ToString

            Dim sFileData As String = "(SELECT * FROM OPENROWSET (BULK N'" & file.ToString.Replace("'", "''") & "', SINGLE_BLOB) AS x)"

            Dim oUS As New HisabSys.sUpdateSQL

            oUS.TABLEc = "journalDocuments"
            oUS.SETc = oLIB.GetExpr("fileData", sFileData, eDataType.Numeric) &
                        "," & oLIB.GetExpr("FileExtension", extension, eDataType.Strings) &
                        "," & oLIB.GetExpr("FileSizeC", fileSize, eDataType.Strings)
            oUS.WHEREc = "hGUID=" + ToSave(hGUID)
            oSQL.Run.UpdateCommand(oUS.GetSql, eConnString.BussinessOrData)

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub xx(hGUID As String)

        Dim csize As Integer = 100
        Dim imageData(csize - 1) As Byte
        Dim filepoint As Long = 0
        Dim readsize As Long
        Dim filestream As System.IO.FileStream
        Dim binwriter As System.IO.BinaryWriter
        Dim FILE_NAME As String = ""

        Dim strSQL As String = "SELECT fileData FROM journalDocuments WHERE hGUID = " + ToSave(hGUID)

        Dim conn_string As String = oSQL.mkConnString(BusinessData.Master.DataFile, BusinessData.Master.UserId(HisabGstES.MainSql.s_go), BusinessData.Master.DataFilePwd(HisabGstES.MainSql.s_go))
        Using dataReader = oSQL.Run.Reader(strSQL, conn_string)

            If dataReader.HasRows Then
                While dataReader.Read()
                    filestream = New System.IO.FileStream("xxx.jpg", System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Write)
                    binwriter = New System.IO.BinaryWriter(filestream)
                    filepoint = 0
                    readsize = dataReader.GetBytes(0, filepoint, imageData, 0, csize)
                    While (readsize = csize)
                        binwriter.Write(imageData)
                        binwriter.Flush()
                        filepoint = filepoint + csize
                        readsize = dataReader.GetBytes(0, filepoint, imageData, 0, csize)
                    End While
                    binwriter.Write(imageData, 0, readsize)
                    binwriter.Flush()
                    binwriter.Close()
                End While
            End If
        End Using

    End Sub
    ''' <summary>
    ''' Copies the picked file unchanged to Documents\&lt;docname&gt;&lt;extension&gt;, keeping its
    ''' original extension; for example, a picked scan.JPG with GUID g becomes Documents\g.JPG.
    ''' AllDialogs shows the Windows copy dialogs, cancelling does nothing, and any copy error is
    ''' discarded.
    ''' </summary>
    Private Sub save_document(docname As String)
        Try
            Dim strServerPath As String = Master.MyServer & "Documents\"
            If Not System.IO.Directory.Exists(strServerPath) Then
                System.IO.Directory.CreateDirectory(strServerPath)
            End If

            If strPhoto <> "" Then

                Dim extension As String = System.IO.Path.GetExtension(strPhoto)

                Try
                    My.Computer.FileSystem.CopyFile(strPhoto, strServerPath & docname & extension, Microsoft.VisualBasic.FileIO.UIOption.AllDialogs, Microsoft.VisualBasic.FileIO.UICancelOption.DoNothing)
                Catch ex As Exception

                End Try

            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub
    Private Sub btnDownload_Click(sender As Object, e As EventArgs) Handles btnDownload.Click

        Dim strServerPath As String
        Dim strFileName As String
        Try

            ' A non-empty preview stands for the photos file having been found on the last
            ' navigation. The copy itself comes from the Documents folder and goes to the desktop
            ' under the same <hGUID>.jpg name.
            If Not PictureBox1.Image Is Nothing Then
                strServerPath = Master.MyServer & "Documents\"
                If System.IO.File.Exists(strServerPath & obs.Current("hGUID").ToString & ".jpg") Then

                    My.Computer.FileSystem.CopyFile(strServerPath & obs.Current("hGUID").ToString & ".jpg", My.Computer.FileSystem.SpecialDirectories.Desktop.ToString & "\" & obs.Current("hGUID").ToString & ".jpg", Microsoft.VisualBasic.FileIO.UIOption.AllDialogs, Microsoft.VisualBasic.FileIO.UICancelOption.DoNothing)
                End If
            Else
                MessageBox.Show("File not found")
            End If

        Catch ex As Exception

        End Try

        MessageBox.Show("File transfer copmlete")


    End Sub
End Class
End Namespace
