' Stores, renames, deletes and opens files kept in the FileBank table. The BindingSource obs holds
' the rows the record navigator is given for FileBank with key hID; the name box and grid bind to
' it, and every edit, delete and open handler reads its current row. Adding packs the chosen file
' into a one-row DataTable and passes it to a stored procedure as a table-valued parameter, while
' editing and deleting build SQL from the current hID. Opening writes the current row's bytes to a
' uniquely named file in a temp folder, which the form empties each time it loads, and starts that
' file.
Imports HisabSys
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports HisabSys.AEM
Imports HisabSys.Controls

Namespace HisabGST
Public Class frmFileBank
    ''' <summary>
    ''' Shared state for the whole form: bound to txtNM and DataGridView1, and its current row
    ''' supplies hID, FILE_TYPE and FILE_DATA to the edit, delete and open handlers.
    ''' </summary>
    Private obs As New BindingSource


    Private Sub frmFileBank_DE() Handles MyBase.DE
        ' Ties the name text box to the FILE_NAME column so moving through obs shows each row's
        ' name.
        oLIB.DataManage.SetBIND(txtNM, obs, "FILE_NAME")
    End Sub

    Private Sub frmFileBank_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Clears the folder that CButton1_Click writes opened files into, so copies from
            ' earlier sessions do not pile up; a failure or a cancelled dialog here skips all the
            ' button and navigator setup below, since it shares this Try.
            If My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.SpecialDirectories.Temp & "\HisabRoaming\") Then
                My.Computer.FileSystem.DeleteDirectory(My.Computer.FileSystem.SpecialDirectories.Temp & "\HisabRoaming\", FileIO.UIOption.AllDialogs, FileIO.RecycleOption.DeletePermanently)
            End If
            Me.CancelButton = btnExit
            oAEM1.setTagInvert(btnFind)
            oAEM1.setTagInvert(btnPrint)
            oAEM1.SaveButtonCaption = "&Save"
            oAEM1.setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
            RecNavigator1.SetConnString()
            RecNavigator1.SetPARENT(obs, "FileBank", "hID")
            oAEM1.CancelByEsc = True
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Only sets OpenFileDialog1.FileName, and the dialog result is not checked; oAEM1_OnAddSave
    ''' later reads that FileName, so if no file was ever chosen its file reads throw and the error
    ''' is shown.
    ''' </summary>
    Private Sub btnBrowFile_Click(sender As Object, e As System.EventArgs) Handles btnBrowFile.Click
        Try
            With OpenFileDialog1
                .Title = "Please Select a Picture File"
                .DefaultExt = "*.jpg"
                .Filter = "Picture Files | *.jpg" 'Optional:Filters what file are shown
                .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyPictures
                .Multiselect = False
                .ShowDialog()
            End With
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub RecNavigator1_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            ' The browse and clear buttons are hidden after every move, and the grid is rebound to
            ' obs so it follows the navigator.
            btnBrowFile.Visible = False
            btnClear.Visible = False
            DataGridView1.DataSource = obs
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnAddSave(ByVal sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddSave

        Try
            Dim strSql As String
            Dim sconstr As String = oSQL.mkConnString(BusinessData.Master.DataFile, BusinessData.Master.UserId(HisabGstES.MainSql.s_go), BusinessData.Master.DataFilePwd(HisabGstES.MainSql.s_go))
            Dim dt As New DataTable
            ' The 1=2 filter returns no rows, so Fill only builds the columns with these names and
            ' types; the DataTable then has the shape the table type expects, and because
            ' table-valued parameters are matched by column position, this column order must stay
            ' the same as dbo.UDT_FILETABLE.
            strSql = " select 1	[ID] ,''	[FILE_NAME], '' [FILE_TYPE] , 0 [FILE_SIZE],0 [ID_MODULE] ,	'' [ID_PK],''	[PK_CODE] ,0	[ORIGIN] ,	[FILE_DATA] ,getdate()	[DATE_TIME],1	[U],''	[FILE_TAG] ,0	[DEL]  from filebank where 1=2"
            Dim sdp As New SqlDataAdapter(strSql, sconstr)
            sdp.Fill(dt)
            Dim objRow1 As DataRow = dt.NewRow
            ' ID, ID_MODULE, ID_PK, PK_CODE, ORIGIN and U are fixed at 1; only the name, type,
            ' size, bytes, time and tag come from the form and the chosen file.
            objRow1.Item("ID") = 1
            objRow1.Item("FILE_NAME") = txtNM.Text
            ' GetExtension keeps the leading dot, so photo.jpg gives .jpg, which CButton1_Click
            ' later appends straight after the GUID.
            objRow1.Item("FILE_TYPE") = System.IO.Path.GetExtension(OpenFileDialog1.FileName)
            objRow1.Item("FILE_SIZE") = My.Computer.FileSystem.GetFileInfo(OpenFileDialog1.FileName).Length
            objRow1.Item("ID_MODULE") = 1
            objRow1.Item("ID_PK") = 1
            objRow1.Item("PK_CODE") = 1
            objRow1.Item("ORIGIN") = 1
            ' The whole file is read into memory and sent in the table row, so the file's size is
            ' limited by what memory and the column can hold.
            objRow1.Item("FILE_DATA") = My.Computer.FileSystem.ReadAllBytes(OpenFileDialog1.FileName)
            objRow1.Item("DATE_TIME") = DateTime.Now
            objRow1.Item("U") = 1
            objRow1.Item("FILE_TAG") = txtTitle.Text
            objRow1.Item("DEL") = False
            dt.Rows.Add(objRow1)
            dt.AcceptChanges()
            Using connection As New SqlConnection(sconstr)
            ' Dim parameters(3) makes four elements, indices 0 to 3: the table input and three
            ' outputs from the procedure.
            Dim parameters(3) As SqlParameter
            parameters(0) = New SqlParameter
            With parameters(0)
                .TypeName = "dbo.UDT_FILETABLE"
                .SqlDbType = SqlDbType.Structured
                .Direction = ParameterDirection.Input
                .ParameterName = "@TB_FILE_DATA"
                .Value = dt
            End With
            parameters(1) = New SqlParameter
            With parameters(1)
                .SqlDbType = SqlDbType.Char
                .Direction = ParameterDirection.Output
                .ParameterName = "@IS_SECCESS"
                .Value = False
            End With
            parameters(2) = New SqlParameter
            With parameters(2)
                .SqlDbType = SqlDbType.Int
                .Direction = ParameterDirection.Output
                .ParameterName = "@ERROR_CODE"
                .Value = DBNull.Value
            End With
            parameters(3) = New SqlParameter
            With parameters(3)
                .DbType = DbType.String
                .Direction = ParameterDirection.Output
                .ParameterName = "@ERROR_MSG"
                .Size = 100
                .Value = DBNull.Value
            End With
            Using command As New SqlCommand
            command.Parameters.AddRange(parameters)
            connection.Open()
            command.Connection = connection
            command.CommandText = "USP_FILE_INSER_DELETE"
            command.CommandType = CommandType.StoredProcedure
            command.ExecuteNonQuery()
            End Using
            ' The procedure's output flag decides between showing its output message as an error
            ' and a plain success notice; the output values are read after the command has been
            ' disposed, which is allowed because they stay on the parameter objects.
            If parameters(1).Value = False Then
                MessageBox.Show(parameters(3).Value, "Errpr", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Success")
            End If
            End Using

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub oAEM1_BeforeEdit(ByVal sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeEdit
        Try
            ' Stops the edit before it starts when there is no row, because oAEM1_OnEditSave reads
            ' obs.Current.
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
                Exit Sub
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnEditSave(ByVal sender As Object, e As CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            Dim Sql As sUpdateSQL
            With Sql
                .TABLEc = "FileBank"
                .SETc = oLIB.GetExpr("FILE_NAME", txtNM.Text.ToString, eDataType.Strings)
                ' Only FILE_NAME of the row with the current hID is updated; the stored bytes and
                ' tag are left as they are.
                .WHEREc = "hID=" & obs.Current("hID").ToString
            End With
            DataMaster.oSQL.Run.UpdateCommand(Sql.GetSql, eConnString.BussinessOrData)

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeDel(ByVal sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeDel
        Try
            ' Same guard as before editing: with no rows, the delete is cancelled before
            ' oAEM1_OnDel can read obs.Current.
            If obs.Count > 0 Then

            Else
                MessageBox.Show("No record")
                e.Cancel = True

            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnDel(ByVal sender As Object, e As CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim strSql As String

            strSql = "Want to delete this"

            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            ' Only a return of 1 runs the delete; any other answer sets e.Cancel so the delete
            ' does not go ahead.
            If oLIB.Msg.Show(strSql & "?", "Warning", oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.StopIcon) = 1 Then
                Dim Tbl As String
                Dim FilWhr As String
                Tbl = "FileBank"
                ' The hID is passed as numeric, so the filter is built without quoting.
                FilWhr = oLIB.GetExpr("hID", obs.Current("hID").ToString, eDataType.Numeric)
                DataMaster.oSQL.Run.DeleteCommand(Tbl, FilWhr, eConnString.BussinessOrData)
            Else
                e.Cancel = True
            End If


        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub CButton1_Click(sender As Object, e As EventArgs) Handles CButton1.Click
        Try
            Dim strfilerand1 As String
            Dim strExt As String
            Dim strfulfilePath As String
            Dim tempRoamingPath As String
            tempRoamingPath = My.Computer.FileSystem.SpecialDirectories.Temp & "\HisabRoaming\"
            ' Recreated here because the form's Load deletes this folder.
            If Not My.Computer.FileSystem.DirectoryExists(tempRoamingPath) Then
                My.Computer.FileSystem.CreateDirectory(tempRoamingPath)
            End If
            ' A new GUID per open means opening the same record twice gives two separate files, so
            ' a copy still open in another program is never overwritten.
            strfilerand1 = Guid.NewGuid.ToString()
            strExt = obs.Current("FILE_TYPE")
            strfulfilePath = tempRoamingPath + strfilerand1 + strExt
            ' The False argument overwrites rather than appends, though the GUID name already
            ' makes the path new.
            My.Computer.FileSystem.WriteAllBytes(strfulfilePath, obs.Current("FILE_DATA"), False)
            ' Starting a file path opens it with the program registered for its extension, which
            ' is why FILE_TYPE must keep its dot.
            Process.Start(strfulfilePath)
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
