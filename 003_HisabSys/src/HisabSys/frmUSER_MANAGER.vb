' Provides a user-maintenance screen in which a shared BindingSource, filled by RecNavigator1 from
' the user table, drives the bound ID, group and name controls, while the oAEM1 controller
' switches the form between neutral, add and edit modes and raises the save, delete and cancel
' events handled below. Which records a user may see, edit or delete, and which password buttons
' are enabled, depends on the signed-in role and is recomputed after every navigation and return
' to neutral mode. Password changes always act on the signed-in user name and are then copied into
' the current row's pass column. Inserts, updates, deletes and counts go to either the MDB or the
' SQL Server connection; the MySQL branches do nothing.
Imports HisabSys.ZENVAREX.Dialogs
Imports oLIB
Imports HisabSys.oLIB.Strings

Namespace HisabSys
Friend Class frmUSER_MANAGER
    Inherits oFormBase

    ''' <summary>
    ''' Add/edit mode controller; its events drive validation and saving, and RecNavigator1 gets it
    ''' as AEM_Ref in Load.
    ''' </summary>
    Private WithEvents oAEM1 As New AEM.oAddEditModeController

    ''' <summary>
    ''' Row source shared by RecNavigator1 and every bound control; its Current row is where the
    ''' pass and hGUID columns are read and written.
    ''' </summary>
    Private WithEvents oBS As New BindingSource


    ''' <summary>
    ''' The group combo is bound on SelectedIndex, so user_gr stores the position in
    ''' aUsrGroupControl, not its text. The navigator filter hides the char_id '001' record from
    ''' system users and restricts operators to their own char_id; administrators get no filter.
    ''' setMyPwdSTATUS must run before ButtonsRefresh, because ButtonsRefresh overrides the
    ''' password-button states that setMyPwdSTATUS sets.
    ''' </summary>
    Private Sub frmUSER_MANAGER_DE() Handles MyBase.DE

        With cboUsrGroup
            .Items.AddRange(SystemData.User.Master.aUsrGroupControl)
            .SelectedIndex = -1
        End With

        If SystemData.User.Role.IsAdminUsr Then

        ElseIf SystemData.User.Role.IsSysUSR Then
            RecNavigator1.TableParent.Filter = " char_id <> '001' "

        ElseIf SystemData.User.Role.IsOperatorUSR Then
            RecNavigator1.TableParent.Filter = " char_id = " & ToSave(SystemData.User.Master.Info.cID)
        End If

        With RecNavigator1
            .TopParentAtInitial = True

            Select Case SystemData.Master.SystemDatabaseType
                Case Is = eDataBaseTyp.MDB
                    .SetConnString(eDataBaseTyp.MDB, SystemData.Master.SysPath, SystemData.Master.UserData.DbFileName, SystemData.Master.UserData.Pwd)
                Case eDataBaseTyp.SQLServer
                    .SetConnString(eDataBaseTyp.SQLServer, SystemData.Master.LoginNm, SystemData.Master.LoginDatabase, SystemData.Master.LoginPwd)
                ' No connection string is set for MySQL, so the navigator gets none in that case.
                Case eDataBaseTyp.MySQL
            End Select

            ' Binds oBS to the user table keyed on user_id; the SetBind calls below depend on oBS
            ' being attached here.
            .SetPARENT(oBS, SystemData.Master.UserData.TableName, "user_id")
        End With

        lblUSER_ID1.SetBind(oBS, "user_id", False)
        lblCHAR_ID1.SetBind(oBS, "char_id", False)
        cboUsrGroup.SetBIND(oBS, "user_gr", "SelectedIndex", False)
        txtUSER_NAME1.SetBindTrim(oBS, "user_name", False)

        chkPwdStatus.Checked = (SystemData.User.Master.IsPwdProtected(txtUSER_NAME1.Text.ToString))
        Call setMyPwdSTATUS()

        Call ButtonsRefresh()


        ' Linking MOVE FORM 
        oLIB.Systems.MoveFormByThisControl(XPanel3, Me)

    End Sub


    Private Sub frmUSER_MANAGER_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CancelButton = btnExit

        Select Case ThemeApply
            Case eThemeApply.None

            Case eThemeApply.Theme
                With XPanel1
                    .Background.FillColor = SystemData.Skins.Themes.GetTheme.ButtonsBack
                    .Invalidate()
                End With
                With XPanel3
                    .Background.FillColor = SystemData.Skins.Themes.GetTheme.ButtonsBack
                    .Invalidate()
                End With
        End Select
        lblPWD1.Visible = SystemData.Master.z_user
        txtPASS1.Visible = SystemData.Master.z_user
        lblCOUNT1.Text = ""
        ' The count line is shown only to administrators and system users; ButtonsRefresh fills it
        ' only while it is visible.
        lblCOUNT1.Visible = SystemData.User.Role.IsAdminUsr OrElse SystemData.User.Role.IsSysUSR

        With oAEM1
            .setTagInvert(btnFind)
            .setTagInvert(pnlCO_PWD1)

            ' Registers Add, Edit, Delete and Exit with the controller, and the tag-inverted Find
            ' button and password panel, so it can switch their states when the mode changes.
            .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
            .CancelByEsc = True

        End With

        With RecNavigator1
            .AEM_Ref = oAEM1
        End With

    End Sub

    ''' <summary>
    ''' Exactly one path is offered: Set when the record has no password, and Edit or Remove when it
    ''' has one. Role rules in ButtonsRefresh may then disable these again.
    ''' </summary>
    Private Sub setMyPwdSTATUS()

        With chkPwdStatus
            If .Checked Then
                .Text = "Password Protected"
                .ForeColor = Color.Red
            Else
                .Text = "No Password Protected"
                .ForeColor = Color.Navy
            End If
        End With

        btnSetPWD.Enabled = Not chkPwdStatus.Checked
        btnEditPWD.Enabled = chkPwdStatus.Checked
        btnRemovePWD.Enabled = chkPwdStatus.Checked

        Call hidePwd()
    End Sub

    ''' <summary>
    ''' Never shows the stored value: any non-empty pass shows a fixed string of ten bullets, so its
    ''' length is not revealed either, and an empty pass or no current row shows blank.
    ''' </summary>
    Private Sub hidePwd()

        ' Blank take hide pwd 
        Dim myPWD As String = ""

        If Not oBS.Current Is Nothing Then
            If Not ModuleSystem.IsEmpty(oBS.Current("pass").ToString.Trim) Then
                myPWD = ModuleSystem.Replicate("●".ToString, 10)
            End If
        End If

        txtPASS1.Text = myPWD

    End Sub

    Private Sub chkPwdStatus_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPwdStatus.CheckedChanged
        Call setMyPwdSTATUS()
    End Sub

    Private Sub btnSetPWD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetPWD.Click

        ' The Checked assignment raises CheckedChanged, which reruns setMyPwdSTATUS and hidePwd
        ' before the pass column is written below.
        Dim oldSTATUS As Boolean = chkPwdStatus.Checked

        ' Acts on the signed-in user's name, not on the displayed record; the pass column is only
        ' rewritten when SetNew changed the protected state.
        chkPwdStatus.Checked = SystemData.User.Pwd.SetNew(SystemData.User.Master.CurUserName, "")

        If Not (oldSTATUS = chkPwdStatus.Checked) Then

            ' Set Master Table new Password 
            oBS.Current("pass") = SystemData.User.Master.GetINFO(SystemData.User.Master.CurUserName, eUsrInfoTYP.Pwd).ToString

            ' update info for current user 
            If txtUSER_NAME1.Text.ToString.Contains(SystemData.User.Master.CurUserName) Then
                Dim myPass As String

                myPass = oBS.Current("pass").ToString.Trim
                SystemData.User.Master.SetReadyForCurUSER(txtUSER_NAME1.Text.ToString, myPass)
            End If

        End If

    End Sub

    Private Sub btnEditPWD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditPWD.Click

        ' ChangeIt returns a success flag, so no before/after comparison is needed here, unlike
        ' the set and remove handlers.
        If SystemData.User.Pwd.ChangeIt(SystemData.User.Master.CurUserName, "") Then

            ' Set Master Table new Password 
            oBS.Current("pass") = SystemData.User.Master.GetINFO(SystemData.User.Master.CurUserName, eUsrInfoTYP.Pwd).ToString

            ' update info for current user 
            If txtUSER_NAME1.Text.ToString.Contains(SystemData.User.Master.CurUserName) Then
                Dim myPass As String

                myPass = oBS.Current("pass").ToString.Trim
                SystemData.User.Master.SetReadyForCurUSER(txtUSER_NAME1.Text.ToString, myPass)
            End If

        End If

    End Sub

    Private Sub btnRemovePWD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemovePWD.Click

        Dim oldSTATUS As Boolean = chkPwdStatus.Checked
        ' RemoveIt returning True means the password is gone, so the box is unchecked; on failure
        ' it stays checked and nothing is written.
        chkPwdStatus.Checked = Not SystemData.User.Pwd.RemoveIt(SystemData.User.Master.CurUserName, "")

        If Not (oldSTATUS = chkPwdStatus.Checked) Then

            ' Set Master Table new Password 
            oBS.Current("pass") = SystemData.User.Master.GetINFO(SystemData.User.Master.CurUserName, eUsrInfoTYP.Pwd).ToString

            ' update info for current user 
            If txtUSER_NAME1.Text.ToString.Contains(SystemData.User.Master.CurUserName) Then
                Dim myPass As String

                myPass = oBS.Current("pass").ToString.Trim
                SystemData.User.Master.SetReadyForCurUSER(txtUSER_NAME1.Text.ToString, myPass)
            End If

        End If


    End Sub

    ''' <summary>
    ''' Role rules: an administrator can never edit, can delete every record except '001', and can
    ''' handle passwords only on '001', and even there Remove is disabled. A system user can edit
    ''' only their own record, can delete others only when their group index is 1, and gets no
    ''' password buttons on other records. An operator can edit but cannot add, delete or search.
    ''' </summary>
    Private Sub ButtonsRefresh()
        If SystemData.User.Role.IsAdminUsr Then

            Select Case lblCHAR_ID1.Text.ToString.ToLower
                Case "001"
                    btnEdit.Visible = False
                    btnDelete.Visible = False

                    ' over ride some additional property 
                    btnRemovePWD.Enabled = False

                Case Else
                    btnEdit.Visible = False
                    btnDelete.Visible = True

                    btnSetPWD.Enabled = False
                    btnEditPWD.Enabled = False
                    btnRemovePWD.Enabled = False
            End Select

        ElseIf SystemData.User.Role.IsSysUSR Then

            Select Case lblCHAR_ID1.Text.ToString.ToLower
                Case "001"

                    btnEdit.Visible = False
                    btnDelete.Visible = False

                    btnSetPWD.Enabled = False
                    btnEditPWD.Enabled = False
                    btnRemovePWD.Enabled = False

                Case Else

                    If lblCHAR_ID1.Text.ToString.ToLower = SystemData.User.Master.Info.cID.ToString.ToLower Then
                        btnEdit.Visible = True
                        btnDelete.Visible = False

                        ' On the system user's own record the password buttons go back to the
                        ' plain protected/unprotected rule.
                        setMyPwdSTATUS()

                    Else

                        btnEdit.Visible = False
                        If cboUsrGroup.SelectedIndex = 1 Then
                            btnDelete.Visible = True
                        Else
                            btnDelete.Visible = False
                        End If

                        btnSetPWD.Enabled = False
                        btnEditPWD.Enabled = False
                        btnRemovePWD.Enabled = False
                    End If

            End Select


        ElseIf SystemData.User.Role.IsOperatorUSR Then

            btnEdit.Visible = True
            btnDelete.Visible = False
            btnAdd.Visible = False
            btnFind.Enabled = False
        End If

        If lblCOUNT1.Visible Then
            ' Server users are counted only on SQL Server, through the master connection; for
            ' MySQL the label keeps its previous text. COUNT on the name field counts only rows
            ' whose name is not null.
            If SystemData.Master.IsServerUsr Then
                Select Case SystemData.Master.SystemDatabaseType
                    Case eDataBaseTyp.SQLServer
                        lblCOUNT1.Text = "Total user count " & DataMaster.oSQL.Run.GetValue("SELECT COUNT(" & SystemData.User.Master.NameField & ") FROM " & SystemData.Master.UserData.TableName, DataMaster.oSQL.MasterConnString).ToString
                    Case eDataBaseTyp.MySQL

                End Select
            Else
                lblCOUNT1.Text = "Total user count " & DataMaster.oMDB.Run.GetValue("SELECT COUNT(" & SystemData.User.Master.NameField & ") FROM " & SystemData.Master.UserData.TableName, SystemData.Master.UserData.ConnString).ToString
            End If
        End If

    End Sub

#Region "AEM"

#Region "AEM Events"

    Private Sub oAEM1_AfterModeChange(ByVal sender As Object, ByVal e As AemModeChangeArges) Handles oAEM1.AfterModeChange

        ' The group can be changed only while adding; in edit mode it stays locked, so an existing
        ' user's group is never changed on this screen.
        cboUsrGroup.Enabled = False

        If e.addmode Then
            cboUsrGroup.Enabled = True

        ElseIf e.editmode Then

        Else
            ' Back in neutral mode the per-record button rules must be applied again, since the
            ' controller has just reset the buttons it manages.
            Call setMyPwdSTATUS()
            Call ButtonsRefresh()
        End If

    End Sub

    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit

        If oAEM1.addmode Then

            ' New users start at group index 1, which BeforeSave accepts, because index 0 is
            ' rejected.
            cboUsrGroup.SelectedIndex = 1
            cboUsrGroup.Focus()

        Else
            txtUSER_NAME1.Focus()
        End If

    End Sub

    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Dim myIsValid As Boolean = False

        If cboUsrGroup.SelectedIndex = 0 Then
            oLIB.Msg.Show("You select an invalid user group !", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
            myIsValid = False
            cboUsrGroup.Focus()

        ElseIf txtUSER_NAME1.Text.ToString.Trim.Length <= 0 Then
            oLIB.Msg.Show("User name Blank !", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
            myIsValid = False


            txtUSER_NAME1.Focus()


        Else

            If oAEM1.addmode Or oAEM1.editmode Then
                ' The record's own char_id is passed with the trimmed name, so the duplicate check
                ' can tell the record being edited apart from another user.
                myIsValid = Not SystemData.User.Master.IsDuplicateUser(txtUSER_NAME1.Text.ToString.Trim, lblCHAR_ID1.Text.ToString.Trim)
                If Not myIsValid Then
                    oLIB.Msg.Show(vbNewLine & "Already exists this user name :" & txtUSER_NAME1.Text.ToString, Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                    txtUSER_NAME1.Focus()

                End If
            Else
                ' Reached only when the controller is in neither add nor edit mode; nothing is
                ' checked and the save goes ahead.
                myIsValid = True
            End If
        End If

        e.Cancel = Not myIsValid

    End Sub

    Private Sub oAEM1_OnAddSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Dim myNewID As Integer

        Select Case SystemData.Master.SystemDatabaseType
            Case eDataBaseTyp.MDB

                ' For MDB the numeric id is generated before the insert, so user_id and char_id
                ' are written in one statement.
                myNewID = DataMaster.GenID.GetHelpRowID.Int(eDataBaseTyp.MDB, SystemData.User.Master.GenHelper, SystemData.User.Master.IdField, SystemData.Master.UserData.ConnString)
                ' char_id is derived from the numeric id with ToPaddedID, width 3 and pad "0",
                ' which is the form compared with '001' elsewhere.
                Dim myCharID As String = ToPaddedID(myNewID, 3, "", "0")

                Dim myFieldName As String = "user_id, char_id, user_gr, user_name, pass, hGUID"
                ' New users always start with an empty pass and a freshly generated hGUID, so they
                ' are unprotected until a password is set.
                Dim myFieldValue As String = myNewID.ToString & "," _
                                            & ToSave(myCharID.ToString) & "," _
                                            & cboUsrGroup.SelectedIndex.ToString & "," _
                                            & ToSave(txtUSER_NAME1.Text.ToString) & "," _
                                            & ToSave("") & "," _
                                            & ToSave(Maintenance.genGUID.ToString)

                DataMaster.oMDB.Run.InsertCommand(SystemData.Master.UserData.TableName, myFieldName, myFieldValue, SystemData.Master.UserData.ConnString)

            Case eDataBaseTyp.SQLServer

                ' myNewID is still 0 here, so the row is first inserted with a char_id built from
                ' 0.
                Dim myCharID As String = ToPaddedID(myNewID, 3, "", "0")

                Dim myFieldName As String = "char_id, user_gr, user_name, pass, hGUID"
                Dim myFieldValue As String = ToSave(myCharID.ToString) & "," _
                                            & cboUsrGroup.SelectedIndex.ToString & "," _
                                            & ToSave(txtUSER_NAME1.Text.ToString) & "," _
                                            & ToSave("") & "," _
                                            & ToSave(Maintenance.genGUID.ToString)

                'and with updation to get new charID as string 
                myNewID = DataMaster.oSQL.Run.InsertAndGetNewAutoID(SystemData.Master.UserData.TableName, myFieldName, myFieldValue, DataMaster.oSQL.MasterConnString)


                ' The char_id is then rebuilt from the identity value the insert returned, e.g. 0
                ' becomes 12, and written back by user_id.
                myCharID = ToPaddedID(myNewID, 3, "", "0")
                DataMaster.oSQL.Run.UpdateCommand(SystemData.Master.UserData.TableName, "char_id=" & ToSave(myCharID.ToString), "user_id=" & myNewID.ToString, DataMaster.oSQL.MasterConnString)

            Case eDataBaseTyp.MySQL

        End Select

    End Sub

    ''' <summary>
    ''' Only user_name is updated, located by char_id. Given ButtonsRefresh and the navigator
    ''' filter, the edited row is the signed-in user's own, so the current-user cache and status-bar
    ''' text are refreshed without the name test the password handlers use.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave

        Dim myaSET As String = GetExpr("user_name", txtUSER_NAME1.Text.ToString, eDataType.Strings)
        Dim myaWhere As String = "char_id=" & ToSave(lblCHAR_ID1.Text.ToString)
        Dim myPass As String = oBS.Current("pass").ToString.Trim

        Select Case SystemData.Master.SystemDatabaseType
            Case eDataBaseTyp.MDB
                If (DataMaster.oMDB.Run.UpdateCommand(SystemData.Master.UserData.TableName, myaSET, myaWhere, SystemData.Master.UserData.ConnString) > 0) Then
                    SystemData.User.Master.SetReadyForCurUSER(txtUSER_NAME1.Text.ToString, myPass)
                    If Not SystemData.HisabStatusBar.LabelUsrDesc Is Nothing Then
                        SystemData.HisabStatusBar.LabelUsrDesc.Text = SystemData.User.Master.UsrGroupByNameDescription
                    End If
                End If

                ' Rows without an hGUID are given one on their first edit.
                If oBS.Current("hGUID").ToString.Trim.Length <= 0 Then
                    myaSET = GetExpr("hGUID", Maintenance.genGUID.ToString, eDataType.Strings)
                    DataMaster.oMDB.Run.UpdateCommand(SystemData.Master.UserData.TableName, myaSET, myaWhere, SystemData.Master.UserData.ConnString)
                End If

            Case eDataBaseTyp.SQLServer

                If (DataMaster.oSQL.Run.UpdateCommand(SystemData.Master.UserData.TableName, myaSET, myaWhere, DataMaster.oSQL.MasterConnString) > 0) Then
                    SystemData.User.Master.SetReadyForCurUSER(txtUSER_NAME1.Text.ToString, myPass)
                    If Not SystemData.HisabStatusBar.LabelUsrDesc Is Nothing Then
                        SystemData.HisabStatusBar.LabelUsrDesc.Text = SystemData.User.Master.UsrGroupByNameDescription
                    End If
                End If

                If oBS.Current("hGUID").ToString.Trim.Length <= 0 Then
                    myaSET = GetExpr("hGUID", Maintenance.genGUID.ToString, eDataType.Strings)
                    DataMaster.oSQL.Run.UpdateCommand(SystemData.Master.UserData.TableName, myaSET, myaWhere, DataMaster.oSQL.MasterConnString)
                End If

            Case eDataBaseTyp.MySQL

        End Select

    End Sub

    Private Sub oAEM1_AfterReadyDataOnCancel() Handles oAEM1.AfterReadyDataOnCancel
        ' After a cancel the check state is recomputed from the stored user name, undoing any
        ' change shown during the edit.
        chkPwdStatus.Checked = SystemData.User.Master.IsPwdProtected(txtUSER_NAME1.Text.ToString)
    End Sub

    Private Sub oAEM1_OnDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel

        Dim myLine As String = ""

        ' The confirmation shows ID, name and the group description for the selected index.
        myLine = vbNewLine & _
                 vbNewLine & "ID: " & lblCHAR_ID1.Text.ToString & _
            vbNewLine & "User Name: " & txtUSER_NAME1.Text.ToString & _
             vbNewLine & "Group: " & SystemData.User.Master.GetUserGroupDesc(Val(cboUsrGroup.SelectedIndex.ToString))

        oLIB.Msg.FontColor = Color.Red
        oLIB.Msg.FontSize = 12.0F
        oLIB.Msg.FontStyle = Drawing.FontStyle.Bold

        ' Button2 is the default, so pressing Enter answers No.
        If oLIB.Msg.Show("Want to delete this user ?" & myLine, Me.Text, oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button2) = eYesNoANS.Yes Then

            ' The row is deleted by user_name, not by char_id.
            Dim myaWHERE As String = "user_name=" & ToSave(txtUSER_NAME1.Text.ToString)

            Select Case SystemData.Master.SystemDatabaseType
                Case Is = eDataBaseTyp.MDB
                    DataMaster.oMDB.Run.DeleteCommand(SystemData.Master.UserData.TableName, myaWHERE, SystemData.Master.UserData.ConnString)
                Case eDataBaseTyp.SQLServer
                    DataMaster.oSQL.Run.DeleteCommand(SystemData.Master.UserData.TableName, myaWHERE, DataMaster.oSQL.MasterConnString)
                Case eDataBaseTyp.MySQL
            End Select

        Else
            ' Cancelling tells the controller that nothing was deleted; on MySQL nothing is
            ' deleted, but the event is not cancelled.
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Each navigation recomputes the password state and the role rules for the newly shown record.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        chkPwdStatus.Checked = SystemData.User.Master.IsPwdProtected(txtUSER_NAME1.Text.ToString)
        Call ButtonsRefresh()
    End Sub

#End Region

#Region "AEM Controls"

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Dim myResultID As Object = Nothing

        Dim myCon_SearchFrom As String = ""

        Select Case SystemData.Master.SystemDatabaseType
            Case Is = eDataBaseTyp.MDB
                myCon_SearchFrom = SystemData.Master.UserData.ConnString
                ' The search always excludes the '001' record, whatever the role; both branches
                ' differ only in database type and connection string.
                myResultID = Search.ShowAdv(eDataBaseTyp.MDB, myCon_SearchFrom, RecNavigator1.TableName, RecNavigator1.IdField, SystemData.User.Master.NameField, "User", "char_id<>'001'", btnFind, 3)
            Case eDataBaseTyp.SQLServer
                myCon_SearchFrom = DataMaster.oSQL.MasterConnString
                myResultID = Search.ShowAdv(eDataBaseTyp.SQLServer, myCon_SearchFrom, RecNavigator1.TableName, RecNavigator1.IdField, SystemData.User.Master.NameField, "User", "char_id<>'001'", btnFind, 3)
            Case eDataBaseTyp.MySQL

        End Select

        ' A Nothing result leaves the current record unchanged; any other result is converted to
        ' an integer id for GotoID.
        If Not myResultID Is Nothing Then
            With RecNavigator1
                .GotoID(CInt(myResultID))
            End With
        End If

    End Sub

#End Region
#End Region

End Class
End Namespace
