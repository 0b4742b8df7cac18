' Edits task records from the tasks table through one bound form. Every editor is bound to the
' shared binding source `obs`, and RecNavigator1 fills that source from `tasks` keyed by `hID`.
' oAEM1 drives the add, edit, save and delete cycle by raising Before* events, where any handler
' can veto by setting `e.Cancel`, and On* events that do the database work. Inserts and updates go
' through the stored procedures `usp_InsertTasks` and `usp_UpdateTasks`. Deletes run a direct
' delete on `tasks` matched by `hGUID`.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.Controls
Imports HisabSys.AEM
Imports HisabSys.ZENVAREX
Imports HisabSys.ZENVAREX.Dialogs
Imports HisabSys.oLIB

Namespace HisabGST
Public Class frmTasks
    ''' <summary>
    ''' The single data source for the whole form: the controls bind to it, the navigator loads rows
    ''' into it, and the edit, save and delete handlers read the current row's `hGUID` from it.
    ''' </summary>
    Private obs As New BindingSource

    ''' <summary>
    ''' Runs on the form's DE event and binds each editor to a `tasks` column name. Text boxes use
    ''' the trimming variant, so leading and trailing spaces are not carried into the bound value.
    ''' </summary>
    Private Sub frmTasks_DE() Handles Me.DE
        Try

            txtSubject.SetBindTrim(obs, "Subject", False)
            dtStartDate.SetBind(obs, "StartDate", False)
            dtEndDate.SetBind(obs, "DueDate", False)
            ' The check box and the combo name the property to bind (`Checked`, `Text`) instead of
            ' relying on the control's default bound property.
            ChkReminder.SetBind(obs, "ReminderOnOff", "Checked", False)
            DtReminderDate.SetBind(obs, "ReminderDate", False)
            dtCompletionDate.SetBind(obs, "DateCompleted", False)
            ' Status is bound through `Text`, so the stored status is the visible string, not an
            ' index or key.
            cboStatus.SetBind(obs, "Status", "Text", False)
            txtRemarks.SetBindTrim(obs, "Notes", False)
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmTasks_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try

            ' Pressing Esc on the form raises `btnExit`'s click, which closes the form.
            Me.CancelButton = btnExit


            With oAEM1
                .setTagInvert(btnFind)
                .setTagInvert(btnPrint)
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
            End With

            ' Points the navigator at the `tasks` table with `hID` as the key and makes it fill
            ' `obs`. `GotoID` in the search handler depends on this key.
            With RecNavigator1
                .SetConnString()
                .SetPARENT(obs, "tasks", "hID")
            End With
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        Try

            Dim strHID As String = ""

            LookList.Title2 = "Tasks List"
            ' `hID` is the fourth caption with a width of 0, so it is carried in each row but not
            ' visibly shown.
            LookList.CaptionList = "Subject,Due Date, Status,hID"
            LookList.WidthList = "350,100,250,0"
            LookList.WindowSize = New Size(720, 500)
            LookList.HighlighterColor = Color.Plum


            ' The string returned is used below as an `hID` for the navigator. Nothing means no
            ' row was picked, and the handler leaves the current record unchanged.
            strHID = LookList.Show("select Subject,DueDate,Status,hID FROM tasks ORDER BY DueDate", 3, "Tasks", Nothing, 3)

            If strHID Is Nothing Then Exit Sub

            With RecNavigator1
                .GotoID(strHID)
            End With

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeAdd(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        ' Adding a task is gated by the `AddCustomer` role flag; when it is False the add is
        ' vetoed before any editing starts.
        If LocalUsrRole.AddCustomer = False Then
            MessageBox.Show("You are not authorised to add task")
            e.Cancel = True
        End If


    End Sub
    Private Sub oAEM1_OnAddEdit(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try

            ' Only a new record clears the due, reminder and completion pickers, so they start
            ' empty and are saved as SQL NULL unless the user sets them. The start date keeps
            ' whatever value the picker already had.
            If oAEM1.addmode = True Then

                dtEndDate.Value = Nothing
                DtReminderDate.Value = Nothing
                dtCompletionDate.Value = Nothing

            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try


    End Sub
    ''' <summary>
    ''' Checks run in order and stop at the first failure: blank subject, then no status selected.
    ''' For example, subject "Call supplier" with no status chosen shows "Select Status", focuses
    ''' the combo and cancels the save.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try

            Dim blnValid As Boolean = False

            ' Only an exactly empty string fails this check, so a subject of spaces passes here.
            If txtSubject.Text.ToString = "" Then
                oLIB.Msg.Show("Subject Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Information)
                blnValid = False
                txtSubject.Focus()
            ElseIf cboStatus.SelectedIndex = -1 Then

                oLIB.Msg.Show("Select Status", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Information)
                blnValid = False
                cboStatus.Focus()

            Else
                blnValid = True

            End If


            ' Cancel is set on every path, so a valid form explicitly allows the save.
            e.Cancel = Not blnValid

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnAddSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try

            ' The list comes from `MkParam3Collection`. The input parameters below are appended
            ' after whatever entries it already holds, and the result check after the call reads
            ' entries 0 and 2.
            Dim lstParam As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            Dim param_Subject As SqlClient.SqlParameter

            Dim Param_StartDate As Object
            Dim Param_DueDate As Object
            Dim Param_ReminderOnOff As SqlClient.SqlParameter
            Dim Param_ReminderDate As Object
            Dim Param_DateCompleted As Object
            Dim Param_Status As SqlClient.SqlParameter
            Dim Param_Notes As SqlClient.SqlParameter
            Dim Param_update_by As SqlClient.SqlParameter


            param_Subject = oSQL.Paramertic.MkParam("@Subject", SqlDbType.VarChar, txtSubject.Text.ToString, ParameterDirection.Input)

            ' Each empty date picker is sent as `SqlDateTime.Null`; a set picker is sent as its
            ' long date string. For example, a blank due date stores NULL while the other dates
            ' are still sent.
            If dtStartDate.IsEmpty = True Then
                Param_StartDate = oSQL.Paramertic.MkParam("@StartDate", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                Param_StartDate = oSQL.Paramertic.MkParam("@StartDate", SqlDbType.Date, dtStartDate.Value.ToLongDateString, ParameterDirection.Input)

            End If

            If dtEndDate.IsEmpty = True Then
                Param_DueDate = oSQL.Paramertic.MkParam("@DueDate", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                Param_DueDate = oSQL.Paramertic.MkParam("@DueDate", SqlDbType.Date, dtEndDate.Value.ToLongDateString, ParameterDirection.Input)

            End If

            ' The check box state goes to the Bit parameter as the string "True" or "False".
            Param_ReminderOnOff = oSQL.Paramertic.MkParam("@ReminderOnOff", SqlDbType.Bit, ChkReminder.Checked.ToString, ParameterDirection.Input)


            If DtReminderDate.IsEmpty = True Then
                Param_ReminderDate = oSQL.Paramertic.MkParam("@ReminderDate", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                Param_ReminderDate = oSQL.Paramertic.MkParam("@ReminderDate", SqlDbType.Date, DtReminderDate.Value.ToLongDateString, ParameterDirection.Input)

            End If

            If dtCompletionDate.IsEmpty = True Then
                Param_DateCompleted = oSQL.Paramertic.MkParam("@DateCompleted", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                Param_DateCompleted = oSQL.Paramertic.MkParam("@DateCompleted", SqlDbType.Date, dtCompletionDate.Value.ToLongDateString, ParameterDirection.Input)

            End If

            Param_Status = oSQL.Paramertic.MkParam("@Status", SqlDbType.VarChar, cboStatus.Text.ToString, ParameterDirection.Input)
            Param_Notes = oSQL.Paramertic.MkParam("@Notes", SqlDbType.VarChar, txtRemarks.Text.ToString, ParameterDirection.Input)

            ' The value of `update_by` is recorded as the creating user of the new row.
            Param_update_by = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, update_by.ToString, ParameterDirection.Input)

            lstParam.Add(param_Subject)
            lstParam.Add(Param_StartDate)
            lstParam.Add(Param_DueDate)
            lstParam.Add(Param_ReminderOnOff)
            lstParam.Add(Param_ReminderDate)
            lstParam.Add(Param_DateCompleted)
            lstParam.Add(Param_Status)
            lstParam.Add(Param_Notes)
            lstParam.Add(Param_update_by)
            oSQL.Paramertic.RunStored("usp_InsertTasks", eConnString.BussinessOrData, lstParam, -100)


            ' After the procedure runs, entry 0 read as `SqlBoolean.False` means the insert was
            ' refused. Entry 2's value is then shown as the message, and the add is cancelled so
            ' the form stays in add mode.
            If CType(lstParam(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(lstParam(2).Value.ToString)
                e.Cancel = True
            Else

            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
            ' Any exception while building or running the insert also cancels the save, so a
            ' failed insert never completes the add.
            e.Cancel = True
        End Try

    End Sub

    Private Sub oAEM1_BeforeEdit(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        Try


            ' An empty binding source has no current row to edit, so the edit is vetoed.
            If obs.Count <= 0 Then
                MessageBox.Show("No task")
                e.Cancel = True
            End If


        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
        ' This permission check runs after the try block and on every call. When the list is empty
        ' and the user lacks the right, both messages appear.
        If LocalUsrRole.EditCustomer = False Then
            MessageBox.Show("You are not authorised to edit customer")
            e.Cancel = True
        End If

    End Sub
    Private Sub oAEM1_BeforeDel(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        ' Permission is checked first. The empty-list check runs only for users allowed to delete.
        If LocalUsrRole.DeleteCustomer = False Then
            MessageBox.Show("You are not authorised to delete task")
            e.Cancel = True

        Else
            Try


                If obs.Count <= 0 Then
                    MessageBox.Show("No account to delete")
                    e.Cancel = True
                End If


            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        End If

    End Sub

    Private Sub oAEM1_OnDel(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try

            Dim strAccount As String = ""
            ' The confirmation shows the subject on its own line after a blank line, so the user
            ' can see which task is going.
            strAccount = ControlChars.NewLine & ControlChars.NewLine & "Name: " & txtSubject.Text.ToString

            ' Font size and fill colour are set on `oLIB.Msg` just before showing the prompt.
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)

            If oLIB.Msg.Show("Want to delete this record ?" & strAccount, "Member.", oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button1) = eYesNoANS.Yes Then

                ' The current row's `hGUID` is the only key used for the delete; every `tasks` row
                ' matching it is removed.
                strhGUID = obs.Current("hGUID").ToString
                oSQL.Run.DeleteCommand("tasks", oLIB.GetExpr("hGUID", strhGUID, eDataType.Strings), eConnString.BussinessOrData)

            Else
                ' Answering No cancels the delete so oAEM1 does not finish it.
                e.Cancel = True
            End If
            ' The key is cleared and the form redrawn whatever the answer was.
            strhGUID = ""
            Refresh()


        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Holds the `hGUID` only during a confirmed delete in `oAEM1_OnDel`; it is empty the rest of
    ''' the time.
    ''' </summary>
    Private strhGUID As String = ""

    Private Sub oAEM1_OnEditSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try

            ' Builds the same parameter list as the insert, plus the row key, in the same order.
            ' The result check below again reads entries 0 and 2.
            Dim lstParam As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)

            Dim param_Subject As SqlClient.SqlParameter
            Dim Param_StartDate As Object
            Dim Param_DueDate As Object
            Dim Param_ReminderOnOff As SqlClient.SqlParameter
            Dim Param_ReminderDate As Object
            Dim Param_DateCompleted As Object
            Dim Param_Status As SqlClient.SqlParameter
            Dim Param_Notes As SqlClient.SqlParameter
            Dim Param_update_by As SqlClient.SqlParameter

            Dim Param_hguid As SqlClient.SqlParameter


            param_Subject = oSQL.Paramertic.MkParam("@Subject", SqlDbType.VarChar, txtSubject.Text.ToString, ParameterDirection.Input)

            If dtStartDate.IsEmpty = True Then
                Param_StartDate = oSQL.Paramertic.MkParam("@StartDate", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                Param_StartDate = oSQL.Paramertic.MkParam("@StartDate", SqlDbType.Date, dtStartDate.Value.ToLongDateString, ParameterDirection.Input)

            End If

            If dtEndDate.IsEmpty = True Then
                Param_DueDate = oSQL.Paramertic.MkParam("@DueDate", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                Param_DueDate = oSQL.Paramertic.MkParam("@DueDate", SqlDbType.Date, dtEndDate.Value.ToLongDateString, ParameterDirection.Input)

            End If

            Param_ReminderOnOff = oSQL.Paramertic.MkParam("@ReminderOnOff", SqlDbType.Bit, ChkReminder.Checked.ToString, ParameterDirection.Input)


            If DtReminderDate.IsEmpty = True Then
                Param_ReminderDate = oSQL.Paramertic.MkParam("@ReminderDate", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                Param_ReminderDate = oSQL.Paramertic.MkParam("@ReminderDate", SqlDbType.Date, DtReminderDate.Value.ToLongDateString, ParameterDirection.Input)

            End If

            If dtCompletionDate.IsEmpty = True Then
                Param_DateCompleted = oSQL.Paramertic.MkParam("@DateCompleted", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                Param_DateCompleted = oSQL.Paramertic.MkParam("@DateCompleted", SqlDbType.Date, dtCompletionDate.Value.ToLongDateString, ParameterDirection.Input)

            End If

            Param_Status = oSQL.Paramertic.MkParam("@Status", SqlDbType.VarChar, cboStatus.Text.ToString, ParameterDirection.Input)
            Param_Notes = oSQL.Paramertic.MkParam("@Notes", SqlDbType.VarChar, txtRemarks.Text.ToString, ParameterDirection.Input)

            ' On update, `update_by` is sent as the editing user rather than the creator.
            Param_update_by = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, update_by.ToString, ParameterDirection.Input)

            ' The row to update is chosen by the current record's `hGUID`, so `obs` must still
            ' point at the record being edited when the save runs.
            Param_hguid = oSQL.Paramertic.MkParam("@hGUID", SqlDbType.Char, obs.Current("hGUID").ToString, ParameterDirection.Input)

            lstParam.Add(param_Subject)
            lstParam.Add(Param_StartDate)
            lstParam.Add(Param_DueDate)
            lstParam.Add(Param_ReminderOnOff)
            lstParam.Add(Param_ReminderDate)
            lstParam.Add(Param_DateCompleted)
            lstParam.Add(Param_Status)
            lstParam.Add(Param_Notes)
            lstParam.Add(Param_update_by)
            lstParam.Add(Param_hguid)
            oSQL.Paramertic.RunStored("usp_UpdateTasks", eConnString.BussinessOrData, lstParam, -100)


            ' A False flag in entry 0 shows entry 2's message and cancels the save, keeping the
            ' form in edit mode with the user's changes.
            If CType(lstParam(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(lstParam(2).Value.ToString)
                e.Cancel = True
            Else

            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
            ' Any exception during the update likewise cancels the save.
            e.Cancel = True
        End Try

    End Sub

    ''' <summary>
    ''' Also reached through Esc, because `btnExit` is the form's cancel button.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub EditToaccDetails()
        Try

            Dim uSQL As sUpdateSQL

            oSQL.Run.UpdateCommand(uSQL.GetSql, eConnString.BussinessOrData)

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
