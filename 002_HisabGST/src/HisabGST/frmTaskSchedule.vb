' Maintains task records in the Tasks table through a form whose controls are bound to one
' BindingSource, obs. Load wires the add/edit/delete helper oAEM1 and the record navigator to obs.
' The DE handler then fills the contact and staff lookups, binds every control to a Tasks column
' and refreshes the navigator. Adds and edits pass BeforeSave validation, then build SQL
' parameters from the controls and call usp_AddTasks or usp_UpdateTasks, cancelling when the
' procedure reports failure. Delete asks for confirmation and removes the current row by its hID.
Imports System.ComponentModel
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.AEM
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports HisabSys.oLIB

Namespace HisabGST
Public Class frmTaskSchedule
    ''' <summary>
    ''' Shared record source for every bound control, the navigator and the save and delete
    ''' handlers; obs.Current is the row whose hID is updated or deleted.
    ''' </summary>
    Dim obs As BindingSource = New BindingSource
    ''' <summary>
    ''' Fills each lookup before binding it, so that each combo's ValueMember hID can match the
    ''' bound ID column of the current row; SelectedIndex -1 leaves a combo blank until a value is
    ''' bound or chosen.
    ''' </summary>
    Private Sub frmTaskSchedule_DE() Handles Me.DE
        Try
            With CboContact
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = oSQL.openQuery("select nm,hID from Contacts ORDER BY nm", -100)
                .SelectedIndex = -1

            End With

            With cboAssignedBy
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' Assigned By and Assigned To run the same acclist query (is_ledger below 2, group
                ' and primary level 40), so the same person can be picked in both lists.
                .DataSource = oSQL.openQuery("select nm,hID from acclist WHERE is_ledger<2 AND underGroupID = 40 and PrimaryLavelID = 40 ORDER BY nm", -100)
                .SelectedIndex = -1
            End With

            With cboAssignedTo
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = oSQL.openQuery("select nm,hID from acclist WHERE is_ledger<2 AND underGroupID = 40 and PrimaryLavelID = 40 ORDER BY nm", -100)
                .SelectedIndex = -1
            End With
            TxtTaskName.SetBind(obs, "TaskTitle", False)
            DtProposedStart.SetBind(obs, "ProposedStartDate", False)
            ' NameOf yields only the member name SelectedValue, so these three bindings each
            ' attach to the combo's own SelectedValue, whichever control the expression happens to
            ' name.
            CboContact.SetBind(obs, "ContactsID", NameOf(CboContact.SelectedValue), False)
            cboAssignedBy.SetBind(obs, "AssignedBy", NameOf(CboContact.SelectedValue), False)
            cboAssignedTo.SetBind(obs, "AssignedTo", NameOf(cboAssignedBy.SelectedValue), False)

            TxtRequirement.SetBind(obs, "Requirement", False)
            TxtPreparation.SetBind(obs, "Preparation", False)
            dtStartDate.SetBind(obs, "ActualStartDate", False)
            TxtStartTime.SetBind(obs, "ActualStartTime", False)
            dtEndDate.SetBind(obs, "ActualEndDate", False)
            TxtEndTime.SetBind(obs, "ActualEndTime", False)
            ' Present status is bound through the combo's Text, so the column holds the status
            ' string itself rather than an index or ID.
            cboPresentStatus.SetBind(obs, "PresentStatus", "Text", False)
            TxtRemarks.SetBind(obs, "Remarks", False)
            RecNavigator1.DeRefresh()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmTaskSchedule_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Making btnExit the CancelButton lets Esc close the form through the same Click
            ' handler.
            Me.CancelButton = btnExit

            ' Configures oAEM1 before any record is shown: btnFind and btnPrint are passed to
            ' setTagInvert, and setNutralMode receives the form with its add, edit, delete and
            ' exit buttons.
            With Me.oAEM1
                .setTagInvert(btnFind)
                .setTagInvert(btnPrint)
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
            End With

            With Me.RecNavigator1
                .SetConnString()
                ' Ties the navigator to obs over the Tasks table keyed on hID; GotoID in btnFind
                ' and the hID reads in the edit and delete handlers all depend on this key column.
                .SetPARENT(obs, "Tasks", "hID")
            End With
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

#Region "Navigator Events"
    Private Sub RecNavigator1_AfterNavigation(e As CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then


            Else

            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
#End Region
#Region "AEM"
    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            ' Only a new record is reset; in edit mode the controls keep the bound values of the
            ' current row. Clearing the three combos to -1 means BeforeSave refuses the save until
            ' a contact and both assignees are picked, while the status defaults to the first list
            ' entry.
            If oAEM1.addmode Then
                DtProposedStart.Value = Now
                dtStartDate.Value = Nothing
                dtEndDate.Value = Nothing
                CboContact.SelectedIndex = -1
                cboAssignedBy.SelectedIndex = -1
                cboAssignedTo.SelectedIndex = -1
                cboPresentStatus.SelectedIndex = 0
                Me.Refresh()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeSave(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim bSave As Boolean = True
            ' Each check runs independently, so every blank field gets its own message and focus
            ' ends on the last failing control. For example, a blank name plus a blank contact
            ' shows two messages, leaves focus on CboContact and cancels the save.
            If TxtTaskName.Text.ToString = "" Then
                Msg.Show("Task Name Blank", Me.Text, Msg.eMsgBtns.Ok, Msg.eMsgIcon.Exclamation)
                bSave = False
                TxtTaskName.Focus()
            End If
            If DtProposedStart.IsEmpty Then
                Msg.Show("Proposed Date Blank", Me.Text, Msg.eMsgBtns.Ok, Msg.eMsgIcon.Exclamation)
                bSave = False
                DtProposedStart.Focus()
            End If

            If CboContact.SelectedIndex = -1 Then
                Msg.Show("Contact Blank", Me.Text, Msg.eMsgBtns.Ok, Msg.eMsgIcon.Exclamation)
                bSave = False
                CboContact.Focus()
            End If
            If cboAssignedBy.SelectedIndex = -1 Then
                Msg.Show("Assigned by Blank", Me.Text, Msg.eMsgBtns.Ok, Msg.eMsgIcon.Exclamation)
                bSave = False
                cboAssignedBy.Focus()
            End If

            If cboAssignedTo.SelectedIndex = -1 Then
                Msg.Show("Assigned to Blank", Me.Text, Msg.eMsgBtns.Ok, Msg.eMsgIcon.Exclamation)
                bSave = False
                cboAssignedTo.Focus()
            End If

            ' Cancelling the event is the only way the failed checks are reported back to oAEM1.
            e.Cancel = Not bSave
        Catch ex As Exception
            ' If an exception reaches here, e.Cancel keeps whatever value it arrived with.
            MyError.Show(ex, True)
        End Try

    End Sub

    Private Sub oAEM1_OnAddSave(ByVal sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            ' The list comes pre-filled by MkParam3Collection. After the call, index 0 is read as
            ' a SqlBoolean success flag and index 2 as the message, so the task parameters are
            ' appended after those entries rather than placed before them.
            Dim parm As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)

            Dim oTaskTitle As SqlParameter = oSQL.Paramertic.MkParam("@TaskTitle", SqlDbType.VarChar, TxtTaskName.Text.Trim, ParameterDirection.Input)
            Dim oProposedStartDate As Object
            ' An empty picker is sent as SQL NULL; otherwise the date goes as its long date text,
            ' which carries no time of day.
            If DtProposedStart.IsEmpty Then
                oProposedStartDate = oSQL.Paramertic.MkParam("@ProposedStartDate", SqlDbType.Date, SqlDateTime.Null, ParameterDirection.Input)
            Else
                oProposedStartDate = oSQL.Paramertic.MkParam("@ProposedStartDate", SqlDbType.Date, DtProposedStart.Value.ToLongDateString, ParameterDirection.Input)
            End If

            Dim oContactsID As SqlParameter = oSQL.Paramertic.MkParam("@ContactsID", SqlDbType.Int, CboContact.SelectedValue, ParameterDirection.Input)
            Dim oAssignedBy As SqlParameter = oSQL.Paramertic.MkParam("@AssignedBy", SqlDbType.Int, cboAssignedBy.SelectedValue, ParameterDirection.Input)
            Dim oAssignedTo As SqlParameter = oSQL.Paramertic.MkParam("@AssignedTo", SqlDbType.Int, cboAssignedTo.SelectedValue, ParameterDirection.Input)
            Dim oRequirement As SqlParameter = oSQL.Paramertic.MkParam("@Requirement", SqlDbType.VarChar, TxtRequirement.Text.Trim, ParameterDirection.Input)
            Dim oPreparation As SqlParameter = oSQL.Paramertic.MkParam("@Preparation", SqlDbType.VarChar, TxtPreparation.Text.Trim, ParameterDirection.Input)
            Dim oActualStartDate As Object
            If dtStartDate.IsEmpty Then
                oActualStartDate = oSQL.Paramertic.MkParam("@ActualStartDate", SqlDbType.Date, SqlDateTime.Null, ParameterDirection.Input)
            Else
                oActualStartDate = oSQL.Paramertic.MkParam("@ActualStartDate", SqlDbType.Date, dtStartDate.Value.ToLongDateString, ParameterDirection.Input)
            End If

            ' The time columns are typed Decimal but receive the text of their boxes as entered.
            Dim oActualStartTime As SqlParameter = oSQL.Paramertic.MkParam("@ActualStartTime", SqlDbType.Decimal, TxtStartTime.Text.ToString, ParameterDirection.Input)
            Dim oActualEndDate As Object
            If dtEndDate.IsEmpty Then
                oActualEndDate = oSQL.Paramertic.MkParam("@ActualEndDate", SqlDbType.Date, SqlDateTime.Null, ParameterDirection.Input)
            Else
                oActualEndDate = oSQL.Paramertic.MkParam("@ActualEndDate", SqlDbType.Date, dtEndDate.Value.ToLongDateString, ParameterDirection.Input)
            End If

            Dim oActualEndTime As SqlParameter = oSQL.Paramertic.MkParam("@ActualEndTime", SqlDbType.Decimal, TxtEndTime.Text.Trim, ParameterDirection.Input)
            ' Status is sent as the combo's visible text, matching its Text binding.
            Dim oPresentStatus As SqlParameter = oSQL.Paramertic.MkParam("@PresentStatus", SqlDbType.VarChar, cboPresentStatus.Text.Trim, ParameterDirection.Input)
            Dim oRemarks As SqlParameter = oSQL.Paramertic.MkParam("@Remarks", SqlDbType.VarChar, TxtRemarks.Text.Trim, ParameterDirection.Input)

            ' Appended in a fixed order after the pre-filled entries, so indexes 0 and 2 still
            ' point at the flag and message.
            parm.Add(oTaskTitle)
            parm.Add(oProposedStartDate)
            parm.Add(oContactsID)
            parm.Add(oAssignedBy)
            parm.Add(oAssignedTo)
            parm.Add(oRequirement)
            parm.Add(oPreparation)
            parm.Add(oActualStartDate)
            parm.Add(oActualStartTime)
            parm.Add(oActualEndDate)
            parm.Add(oActualEndTime)
            parm.Add(oPresentStatus)
            parm.Add(oRemarks)

            oSQL.Paramertic.RunStored("usp_AddTasks", eConnString.BussinessOrData, parm, -100)
            ' A False flag means the procedure refused the insert: its message from index 2 is
            ' shown and the save is cancelled.
            If CType(parm(0).SqlValue, SqlBoolean) = SqlBoolean.False Then
                MessageBox.Show(parm(2).Value.ToString())
                e.Cancel = True
            End If

        Catch ex As Exception
            ' Any exception, including a value the parameter helper cannot convert, also cancels
            ' the save.
            MyError.Show(ex, True)
            e.Cancel = True
        End Try
    End Sub
    Private Sub oAEM1_OnEditSave(ByVal sender As Object, e As CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            ' Builds the same parameters in the same order as the add handler, plus @hID taken
            ' from the current row of obs, which picks the record usp_UpdateTasks changes.
            Dim parm As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            Dim oTaskTitle As SqlParameter = oSQL.Paramertic.MkParam("@TaskTitle", SqlDbType.VarChar, TxtTaskName.Text.Trim, ParameterDirection.Input)
            Dim oProposedStartDate As Object
            If DtProposedStart.IsEmpty Then
                oProposedStartDate = oSQL.Paramertic.MkParam("@ProposedStartDate", SqlDbType.Date, SqlDateTime.Null, ParameterDirection.Input)
            Else
                oProposedStartDate = oSQL.Paramertic.MkParam("@ProposedStartDate", SqlDbType.Date, DtProposedStart.Value.ToLongDateString, ParameterDirection.Input)
            End If

            Dim oContactsID As SqlParameter = oSQL.Paramertic.MkParam("@ContactsID", SqlDbType.Int, CboContact.SelectedValue, ParameterDirection.Input)
            Dim oAssignedBy As SqlParameter = oSQL.Paramertic.MkParam("@AssignedBy", SqlDbType.Int, cboAssignedBy.SelectedValue, ParameterDirection.Input)
            Dim oAssignedTo As SqlParameter = oSQL.Paramertic.MkParam("@AssignedTo", SqlDbType.Int, cboAssignedTo.SelectedValue, ParameterDirection.Input)
            Dim oRequirement As SqlParameter = oSQL.Paramertic.MkParam("@Requirement", SqlDbType.VarChar, TxtRequirement.Text.Trim, ParameterDirection.Input)
            Dim oPreparation As SqlParameter = oSQL.Paramertic.MkParam("@Preparation", SqlDbType.VarChar, TxtPreparation.Text.Trim, ParameterDirection.Input)
            Dim oActualStartDate As Object
            If dtStartDate.IsEmpty Then
                oActualStartDate = oSQL.Paramertic.MkParam("@ActualStartDate", SqlDbType.Date, SqlDateTime.Null, ParameterDirection.Input)
            Else
                oActualStartDate = oSQL.Paramertic.MkParam("@ActualStartDate", SqlDbType.Date, dtStartDate.Value.ToLongDateString, ParameterDirection.Input)
            End If

            Dim oActualStartTime As SqlParameter = oSQL.Paramertic.MkParam("@ActualStartTime", SqlDbType.Decimal, TxtStartTime.Text.ToString, ParameterDirection.Input)
            Dim oActualEndDate As Object
            If dtEndDate.IsEmpty Then
                oActualEndDate = oSQL.Paramertic.MkParam("@ActualEndDate", SqlDbType.Date, SqlDateTime.Null, ParameterDirection.Input)
            Else
                oActualEndDate = oSQL.Paramertic.MkParam("@ActualEndDate", SqlDbType.Date, dtEndDate.Value.ToLongDateString, ParameterDirection.Input)
            End If

            Dim oActualEndTime As SqlParameter = oSQL.Paramertic.MkParam("@ActualEndTime", SqlDbType.Decimal, TxtEndTime.Text.Trim, ParameterDirection.Input)
            Dim oPresentStatus As SqlParameter = oSQL.Paramertic.MkParam("@PresentStatus", SqlDbType.VarChar, cboPresentStatus.Text.Trim, ParameterDirection.Input)
            Dim oRemarks As SqlParameter = oSQL.Paramertic.MkParam("@Remarks", SqlDbType.VarChar, TxtRemarks.Text.Trim, ParameterDirection.Input)
            Dim ohID As SqlParameter = oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current("hID"), ParameterDirection.Input)

            parm.Add(oTaskTitle)
            parm.Add(oProposedStartDate)
            parm.Add(oContactsID)
            parm.Add(oAssignedBy)
            parm.Add(oAssignedTo)
            parm.Add(oRequirement)
            parm.Add(oPreparation)
            parm.Add(oActualStartDate)
            parm.Add(oActualStartTime)
            parm.Add(oActualEndDate)
            parm.Add(oActualEndTime)
            parm.Add(oPresentStatus)
            parm.Add(oRemarks)
            parm.Add(ohID)
            oSQL.Paramertic.RunStored("usp_UpdateTasks", eConnString.BussinessOrData, parm, -100)
            ' Same success check as on add: False shows the returned message and cancels the edit.
            If CType(parm(0).SqlValue, SqlBoolean) = SqlBoolean.False Then
                MessageBox.Show(parm(2).Value.ToString())
                e.Cancel = True
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
            e.Cancel = True
        End Try
    End Sub


    Private Sub oAEM1_OnDel(ByVal sender As Object, e As CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim sMsg As String = ""
            ' The task name appears two lines below the question so the user can see which record
            ' is about to go.
            sMsg = ControlChars.NewLine + ControlChars.NewLine + "Name: " + TxtTaskName.Text.ToString
            Msg.FontSize = 12
            Msg.FillColor = Color.FromArgb(214, 227, 250)
            ' Button2 makes No the default button, so pressing Enter does not delete.
            If Msg.Show("Want to delete this record ?" + sMsg, "Member.", Msg.eMsgBtns.YesNo, Msg.eMsgIcon.Question, Msg.eMsgBtnDefault.Button2) = eYesNoANS.Yes Then
                Dim tbl As String = "Tasks"
                ' Builds the key condition from the current row's hID, treated as numeric, and
                ' hands it with the table name to the delete helper.
                Dim ID As String = oLIB.GetExpr("hID", obs.Current("hID"), eDataType.Numeric)
                oSQL.Run.DeleteCommand(tbl, ID, eConnString.BussinessOrData)
            Else
                ' Answering No cancels the delete event.
                e.Cancel = True
            End If
            Me.Refresh()
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

#End Region
    Private Sub lblContact_DoubleClick(sender As Object, e As EventArgs) Handles lblContact.DoubleClick
        ' Remembers the selected contact, or 0 when none is chosen (an empty SelectedValue
        ' compares as 0), so the choice can be restored after the list is reloaded.
        Dim CrID As Integer = 0
        If CboContact.SelectedValue > 0 Then
            CrID = CboContact.SelectedValue
        Else
            CrID = 0
        End If

        Try
            ' frmContacts runs modally, so the reload below happens only after it closes and picks
            ' up contacts added or renamed there.
            With New frmContacts
                .ShowDialog()
                .Dispose()
            End With
            CboContact.DataSource = oSQL.openQuery("select nm,hID from Contacts ORDER BY nm", -100)


            ' With CrID 0 the combo is cleared; otherwise the previous contact is reselected by
            ' its ID in the refreshed list.
            If CrID = 0 Then
                CboContact.SelectedIndex = -1
            Else
                CboContact.SelectedValue = CrID
            End If
            CboContact.SelectedValue = CrID
            Me.Refresh()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only a positive ID moves the navigator; ShowItemListArray yields 0 when its dialog throws,
    ''' since the function's default return value is then never replaced.
    ''' </summary>
    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        Try
            Dim ID As Integer = 0
            ID = ShowItemListArray()
            If ID > 0 Then
                With RecNavigator1
                    .GotoID(ID)
                End With
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
#Region "inline"

    ''' <summary>
    ''' Shows the task list grid modally and returns the ID that grid leaves in myChoice.
    ''' </summary>
    Private Function ShowItemListArray() As Integer
        Try
            Dim f As New frmTaskListGrid
            f.ShowDialog()
            f.Dispose()
            ShowItemListArray = f.myChoice
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Function

#End Region

End Class
End Namespace
