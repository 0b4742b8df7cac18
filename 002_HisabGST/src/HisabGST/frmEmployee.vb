' Maintains account records for one under-group as an add, edit and delete form. A record
' navigator feeds the current acclist row into the obs binding source, and each navigation reloads
' that account's accDetails row into obs1, so the controls are bound across both tables at once.
' Adds and edits collect the control values into parameter lists for the usp_AddCustomerVendor and
' usp_UpdateCustomerVendor stored procedures. Deletes remove the acclist row and then its
' accDetails rows directly. The oAEM1 component switches the form between modes and raises Before
' and On events, in which permission checks, reserved-id checks and the blank-name check can stop
' the step by setting e.Cancel.
Imports HisabGST.HisabError
Imports HisabSys

Namespace HisabGST
Public Class frmEmployee

    ''' <summary>
    ''' obs follows the acclist row chosen by the navigator, and obs1 holds the accDetails rows
    ''' loaded for that row's hID. Both exist from construction, so the bindings made in the DE
    ''' handler have sources to attach to before any data is assigned.
    ''' </summary>
    Private obs, obs1 As New BindingSource
    Private ReadOnly oACC1 As New oAccounts
    Private oldUnderGroup As String = ""
    Private oldIs_Ledger As Integer = 0
    Private strhGUID As String = ""
    Private _myAccID As Integer = 0
    ''' <summary>
    ''' A caller can set this before the form is shown. The Shown handler jumps to this account when
    ''' the value is positive, and 0 leaves the navigator where it opened.
    ''' </summary>
    Property myAccID() As Integer
        Set(ByVal value As Integer)
            _myAccID = value
        End Set
        Get
            Return _myAccID
        End Get
    End Property

    ''' <summary>
    ''' Fills the two lookup combos first and then binds every edit control to obs or obs1. Any
    ''' failure is reported through clsCommon.ShowError instead of being raised to the caller.
    ''' </summary>
    Private Sub frmEmployee_DE() Handles Me.DE
        With Me
            Dim str As String
            Try
                ' The group combo offers only active accounts whose is_ledger is above zero,
                ' sorted by name. It stores hID, so underGroupID is bound through SelectedValue.
                str = "SELECT nm,hID FROM acclist WHERE is_ledger>0 AND is_inactive = 'False' ORDER BY nm"
                With .cboUnderGroup
                    ' This local DataTable named obs exists only inside the enclosing With block.
                    ' The SetBind calls further down therefore use the field BindingSource obs,
                    ' not this table.
                    Dim obs As DataTable = DataMaster.oSQL.openQuery(str, eConnString.BussinessOrData, -100)
                    .DataSource = obs
                    .DisplayMember = "nm"
                    .ValueMember = "hID"
                    ' Index -1 leaves the combo blank until a bound value selects an item.
                    .SelectedIndex = -1
                End With

                Dim obs2 As DataTable
                With .cboState
                    .DisplayMember = "nm"
                    .ValueMember = "hID"
                    ' The state list is the set of ListMaster rows whose underGroupID is 9, with
                    ' hID as the stored value for StateCode.
                    obs2 = DataMaster.oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=9 ORDER BY nm", -100)
                    .DataSource = obs2
                    .SelectedIndex = -1
                End With

                ' Columns from acclist (nm, accAlias, identifier, GSTN, GSTNDT, underGroupID,
                ' StateCode) bind to obs. The generic T1 to T8 and N1 columns of accDetails bind
                ' to obs1. The combos bind SelectedValue, so the stored id picks the item, except
                ' cboSEX, which binds its Text.
                .txtNM.SetBindTrim(obs, "nm", False)
                .txtDesignation.SetBindTrim(obs, "accAlias", False)
                .TxtAddress.SetBindTrim(obs, "identifier", False)
                .txtGSTN.SetBindTrim(obs, "GSTN", False)
                .dtJournalDt.SetBind(obs, "GSTNDT", False)
                .txtContact.SetBindTrim(obs1, "T1", False)
                .txtCrPeriod.SetBindTrim(obs1, "N1", False)
                .cboUnderGroup.SetBind(obs, "underGroupID", "SelectedValue", False)
                .cboSEX.SetBind(obs1, "T3", "Text", False)
                .txtBank.SetBindTrim(obs1, "T2", False)
                .txtGardian.SetBindTrim(obs1, "T4", False)
                .txtPIN.SetBindTrim(obs1, "T5", False)
                .cboState.SetBind(obs, "StateCode", "SelectedValue", False)
                .txtEmail.SetBindTrim(obs1, "T8", False)
            Catch ex As Exception
                clsCommon.ShowError(ex)
            End Try
        End With
    End Sub

    Private Sub frmEmployee_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            With Me
                .CancelButton = btnExit
                With .oAEM1
                    .setTagInvert(btnFind)
                    .setTagInvert(btnPrint)
                    .SaveButtonCaption = "&Save"
                    ' Starts the form in neutral mode with the add, edit, delete and exit buttons
                    ' handed to the oAEM1 component. Esc is also set to cancel an edit in
                    ' progress.
                    .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                    .CancelByEsc = True
                End With
                With .RecNavigator1
                    .SetConnString()
                    ' Only rows with is_ledger below 2 and both underGroupID and PrimaryLavelID
                    ' equal to 40 are navigable. btnFind reuses this same filter text, so the
                    ' lookup list and the navigator show the same set of rows.
                    .TableParent.Filter = "is_ledger<2 AND underGroupID = " & "40" & " and PrimaryLavelID = " & "40"
                    ' Attaches obs to the acclist table, keyed on hID. From then on, moving the
                    ' navigator moves obs.Current and raises AfterNavigation.
                    .SetPARENT(obs, "acclist", "hID")
                End With
            End With
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps obs1 in step with obs. After each move, the accDetails rows for the current hID
    ''' replace obs1's data source.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Dim dr As DataTable
        Try
            If obs.Count > 0 Then
                dr = DataMaster.oSQL.openQuery("SELECT * FROM accDetails WHERE accID = " & obs.Current("hID").ToString, -100)
                obs1.DataSource = dr
            Else
                ' The condition 1 = 0 returns no rows but keeps the column schema, so the obs1
                ' bindings still find T1, N1 and the other columns when the list is empty.
                dr = DataMaster.oSQL.openQuery("SELECT * FROM accDetails WHERE 1 = 0", -100)
                obs1.DataSource = dr
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        Try
            Dim strID As String = ""
            ZENVAREX.Dialogs.LookList.Title2 = "Patient List"
            ZENVAREX.Dialogs.LookList.CaptionList = "Name,Address"
            ' There are three widths for two captions. The third column, hID, gets width 0, so it
            ' is hidden but can still supply the returned id.
            ZENVAREX.Dialogs.LookList.WidthList = "250,200,0"
            ZENVAREX.Dialogs.LookList.WindowSize = New Size(450, 500)
            ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum

            ' The navigator's own filter is embedded so the lookup offers exactly the records the
            ' navigator can reach.
            Dim str = "select nm,identifier,hID FROM acclist WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY nm"
            strID = CStr(ZENVAREX.Dialogs.LookList.Show(str, 2, "Patient", Nothing, 3))
            ' A Nothing result skips navigation. Otherwise the returned text is converted to an
            ' integer and handed to GotoID.
            If Not strID Is Nothing Then
                With RecNavigator1
                    .GotoID(CInt(strID))
                End With
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stops the add before the form enters add mode when the user role lacks AddCustomer.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        If LocalUsrRole.AddCustomer = False Then
            MessageBox.Show("You are not authorised to add customer")
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    Private Sub oAEM1_OnAddEdit(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            ' Defaults are applied only for a new record, never on edit. The group default of 40
            ' is the same under-group value the navigator filter uses, the state defaults to 19
            ' and the registration date is cleared.
            If oAEM1.addmode Then
                cboUnderGroup.SelectedValue = 40
                cboState.SelectedValue = 19
                dtJournalDt.Value = Nothing
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    Private Sub oAEM1_BeforeSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim bIsReturn = False
            ' A name that is empty or made only of spaces is rejected.
            If txtNM.Text.Trim = "" Then
                oLIB.Msg.Show("Name Blank", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.Information)
                bIsReturn = False
                txtNM.Focus()
            Else
                bIsReturn = True
            End If
            ' The second = is a comparison, so e.Cancel is True exactly when bIsReturn is False,
            ' which means when the name was blank.
            e.Cancel = bIsReturn = False
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    Private Sub oAEM1_OnAddSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        '@PrimaryLavelID,@underGroupID,@nm,@nmCasing,@is_ledger,@nmPrefix, @accAlias,@identifier,@GSTN,@GSTNDT,@StateCode,@nmAlias,@Note,@create_user 
        Try
            ' The new account takes the PrimaryLavelID of the group chosen in cboUnderGroup. If no
            ' group is selected, SelectedValue is Nothing, the ToString call throws and the Catch
            ' reports the error.
            Dim obv = DataMaster.oSQL.Run.GetValue("SELECT PrimaryLavelID FROM acclist WHERE hID = " & cboUnderGroup.SelectedValue.ToString)
            Dim iprimaryLavel As Integer = CInt(obv)
            Dim obsParam As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            Dim param1 = DataMaster.oSQL.Paramertic.MkParam("@nm", SqlDbType.VarChar, txtNM.Text.Trim.ToString, ParameterDirection.Input)
            Dim param2 = DataMaster.oSQL.Paramertic.MkParam("@underGroupID", SqlDbType.Int, cboUnderGroup.SelectedValue.ToString, ParameterDirection.Input)
            Dim param3 = DataMaster.oSQL.Paramertic.MkParam("@PrimaryLavelID", SqlDbType.Int, iprimaryLavel.ToString, ParameterDirection.Input)
            Dim param8 = DataMaster.oSQL.Paramertic.MkParam("@accAlias", SqlDbType.NVarChar, txtDesignation.Text.Trim.ToString, ParameterDirection.Input)
            Dim param9 = DataMaster.oSQL.Paramertic.MkParam("@identifier", SqlDbType.NVarChar, TxtAddress.Text.Trim.ToString, ParameterDirection.Input)
            Dim param14 = DataMaster.oSQL.Paramertic.MkParam("@GSTN", SqlDbType.VarChar, txtGSTN.Text.Trim.ToString, ParameterDirection.Input)
            Dim param15 As SqlClient.SqlParameter
            ' An empty date picker sends SQL NULL for @GSTNDT. Otherwise the date goes out as a
            ' long date string typed as Date.
            If dtJournalDt.IsEmpty() = True Then
                param15 = DataMaster.oSQL.Paramertic.MkParam("@GSTNDT", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                param15 = DataMaster.oSQL.Paramertic.MkParam("@GSTNDT", SqlDbType.Date, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            End If
            Dim param17 = DataMaster.oSQL.Paramertic.MkParam("@StateCode", SqlDbType.Int, cboState.SelectedValue.ToString, ParameterDirection.Input)
            ' New accounts are always saved with is_ledger 0 and the current update_by value as
            ' @create_user.
            Dim param22 = DataMaster.oSQL.Paramertic.MkParam("@is_ledger", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim param28 = DataMaster.oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, update_by.ToString, ParameterDirection.Input)

            Dim param33 = DataMaster.oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, txtContact.Text.Trim.ToString, ParameterDirection.Input)
            Dim param34 = DataMaster.oSQL.Paramertic.MkParam("@T2", SqlDbType.VarChar, txtBank.Text.Trim.ToString, ParameterDirection.Input)
            Dim param35 = DataMaster.oSQL.Paramertic.MkParam("@T3", SqlDbType.VarChar, cboSEX.Text.Trim.ToString, ParameterDirection.Input)
            Dim param36 = DataMaster.oSQL.Paramertic.MkParam("@T4", SqlDbType.VarChar, txtGardian.Text.Trim.ToString, ParameterDirection.Input)
            Dim param37 = DataMaster.oSQL.Paramertic.MkParam("@T5", SqlDbType.VarChar, txtPIN.Text.Trim.ToString, ParameterDirection.Input)
            ' T6 and T7 are always sent as empty strings, and N2 and N3 as 0. The form has no
            ' controls for them, but the procedure receives the full T1 to T8 and N1 to N3 set.
            Dim param38 = DataMaster.oSQL.Paramertic.MkParam("@T6", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim param39 = DataMaster.oSQL.Paramertic.MkParam("@T7", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim param40 = DataMaster.oSQL.Paramertic.MkParam("@T8", SqlDbType.VarChar, txtEmail.Text.Trim.ToString, ParameterDirection.Input)
            Dim param50 = DataMaster.oSQL.Paramertic.MkParam("@N1", SqlDbType.Int, txtCrPeriod.Text.ToString, ParameterDirection.Input)
            Dim param51 = DataMaster.oSQL.Paramertic.MkParam("@N2", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim param52 = DataMaster.oSQL.Paramertic.MkParam("@N3", SqlDbType.Int, 0, ParameterDirection.Input)

            Dim param19 = DataMaster.oSQL.Paramertic.MkParam("@id1", SqlDbType.Int, 0, ParameterDirection.Input)
            ' The list order is fixed by these Add calls. The result check after RunStored reads
            ' the list by position rather than by name.
            obsParam.Add(param1)
            obsParam.Add(param2)
            obsParam.Add(param3)
            obsParam.Add(param8)
            obsParam.Add(param9)

            obsParam.Add(param14)
            obsParam.Add(param15)
            obsParam.Add(param17)
            obsParam.Add(param22)
            obsParam.Add(param28)

            obsParam.Add(param33)
            obsParam.Add(param34)
            obsParam.Add(param35)
            obsParam.Add(param36)
            obsParam.Add(param37)
            obsParam.Add(param38)
            obsParam.Add(param39)
            obsParam.Add(param40)
            obsParam.Add(param50)
            obsParam.Add(param51)
            obsParam.Add(param52)

            obsParam.Add(param19)
            DataMaster.oSQL.Paramertic.RunStored("usp_AddCustomerVendor", eConnString.BussinessOrData, obsParam, -100)
            ' After the procedure runs, the first element's SqlValue is read as a boolean. When it
            ' is False, the third element's value is shown as a message and the handler returns
            ' early.
            Dim bs As SqlTypes.SqlBoolean = obsParam(0).SqlValue
            If bs = False Then
                MessageBox.Show(obsParam(2).Value.ToString)
                Exit Sub
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Refuses editing in two cases: when there is no current record, and for reserved records
    ''' whose hID is 100 or less.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        Try
            If obs.Count > 0 Then
                If obs.Current("hID") <= 100 Then
                    MessageBox.Show("This is an reserve account edit is not possible")
                    e.Cancel = True
                End If
            Else
                MessageBox.Show("No account")
                e.Cancel = True
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try

        ' This permission check sits outside the Try and runs even when the edit was already
        ' cancelled above, so a user can see two messages for one attempt.
        If LocalUsrRole.EditCustomer = False Then
            MessageBox.Show("You are not authorised to edit customer")
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Checks permission first and returns at once, so no database query runs for a user without
    ''' DeleteCustomer.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        If LocalUsrRole.DeleteCustomer = False Then
            MessageBox.Show("You are not authorised to delete customer")
            e.Cancel = True
            Exit Sub
        End If
        Try
            If obs.Count > 0 Then
                ' A reserved hID (100 or less) sets Cancel but does not exit. The journal count
                ' below still runs and may show a second message.
                If obs.Current("hID") <= 100 Then
                    MessageBox.Show("This is an reserve account delete not possible")
                    e.Cancel = True
                End If
                ' Counts journal rows that use this account as DrAccID. Any count above zero
                ' blocks the delete.
                Dim obv = DataMaster.oSQL.Run.GetValue("SELECT COUNT(DrAccID) FROM journal WHERE DrAccID = " & obs.Current("hID").ToString)
                Dim i As Integer = CInt(obv)

                If i > 0 Then
                    Msg.Show("Transaction present account delete not possible", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.Information)
                    e.Cancel = True
                End If

            Else
                MessageBox.Show("No account to delete")
                e.Cancel = True
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Asks for confirmation with No as the default button. On Yes, it deletes the acclist row
    ''' first and then the accDetails rows whose accID matches that hID, both through DeleteCommand
    ''' with an expression built by GetExpr.
    ''' </summary>
    Private Sub oAEM1_OnDel(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim strMsg As String = ""
            strMsg = vbCrLf & vbCrLf & "Name: " & txtNM.Text.ToString
            Msg.FontSize = 12
            Msg.FillColor = System.Drawing.Color.FromArgb(214, 227, 250)
            If (Msg.Show("Want to delete this record ?" & strMsg, "Member.", Msg.eMsgBtns.YesNo, Msg.eMsgIcon.Question, Msg.eMsgBtnDefault.Button2)) = eYesNoANS.yes Then

                Dim str1 As String = "acclist"
                Dim str2 As String = GetExpr("hID", obs.Current("hID"), eDataType.Numeric)
                DataMaster.oSQL.Run.DeleteCommand(str1, str2, eConnString.BussinessOrData)

                str1 = "accDetails"
                str2 = GetExpr("accID", obs.Current("hID"), eDataType.Numeric)

                DataMaster.oSQL.Run.DeleteCommand(str1, str2, eConnString.BussinessOrData)
            Else
                ' Any answer other than Yes cancels the delete, so oAEM1 leaves the record in
                ' place.
                e.Cancel = True
            End If
            Me.Refresh()
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    Private Sub oAEM1_OnEditSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            Dim obv = DataMaster.oSQL.Run.GetValue("SELECT PrimaryLavelID FROM acclist WHERE hID = " & cboUnderGroup.SelectedValue.ToString)
            Dim iprimaryLavel As Integer = CInt(obv)
            Dim obsParam As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            Dim param0 = DataMaster.oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current("hID"), ParameterDirection.Input)
            Dim param1 = DataMaster.oSQL.Paramertic.MkParam("@nm", SqlDbType.VarChar, txtNM.Text.Trim.ToString, ParameterDirection.Input)
            Dim param2 = DataMaster.oSQL.Paramertic.MkParam("@underGroupID", SqlDbType.Int, cboUnderGroup.SelectedValue.ToString, ParameterDirection.Input)
            Dim param3 = DataMaster.oSQL.Paramertic.MkParam("@PrimaryLavelID", SqlDbType.Int, iprimaryLavel.ToString, ParameterDirection.Input)
            Dim param8 = DataMaster.oSQL.Paramertic.MkParam("@accAlias", SqlDbType.NVarChar, txtDesignation.Text.Trim.ToString, ParameterDirection.Input)
            Dim param9 = DataMaster.oSQL.Paramertic.MkParam("@identifier", SqlDbType.NVarChar, TxtAddress.Text.Trim.ToString, ParameterDirection.Input)
            Dim param14 = DataMaster.oSQL.Paramertic.MkParam("@GSTN", SqlDbType.VarChar, txtGSTN.Text.Trim.ToString, ParameterDirection.Input)
            Dim param15 As SqlClient.SqlParameter
            If dtJournalDt.IsEmpty() = True Then
                param15 = DataMaster.oSQL.Paramertic.MkParam("@GSTNDT", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                param15 = DataMaster.oSQL.Paramertic.MkParam("@GSTNDT", SqlDbType.Date, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            End If
            Dim param17 = DataMaster.oSQL.Paramertic.MkParam("@StateCode", SqlDbType.Int, cboState.SelectedValue.ToString, ParameterDirection.Input)
            Dim param22 = DataMaster.oSQL.Paramertic.MkParam("@is_ledger", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim param28 = DataMaster.oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, update_by.ToString, ParameterDirection.Input)

            Dim param33 = DataMaster.oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, txtContact.Text.Trim.ToString, ParameterDirection.Input)
            Dim param34 = DataMaster.oSQL.Paramertic.MkParam("@T2", SqlDbType.VarChar, txtBank.Text.Trim.ToString, ParameterDirection.Input)
            Dim param35 = DataMaster.oSQL.Paramertic.MkParam("@T3", SqlDbType.VarChar, cboSEX.Text.Trim.ToString, ParameterDirection.Input)
            Dim param36 = DataMaster.oSQL.Paramertic.MkParam("@T4", SqlDbType.VarChar, txtGardian.Text.Trim.ToString, ParameterDirection.Input)
            Dim param37 = DataMaster.oSQL.Paramertic.MkParam("@T5", SqlDbType.VarChar, txtPIN.Text.Trim.ToString, ParameterDirection.Input)
            Dim param38 = DataMaster.oSQL.Paramertic.MkParam("@T6", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim param39 = DataMaster.oSQL.Paramertic.MkParam("@T7", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim param40 = DataMaster.oSQL.Paramertic.MkParam("@T8", SqlDbType.VarChar, txtEmail.Text.Trim.ToString, ParameterDirection.Input)
            Dim param50 = DataMaster.oSQL.Paramertic.MkParam("@N1", SqlDbType.Int, txtCrPeriod.Text.ToString, ParameterDirection.Input)
            Dim param51 = DataMaster.oSQL.Paramertic.MkParam("@N2", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim param52 = DataMaster.oSQL.Paramertic.MkParam("@N3", SqlDbType.Int, 0, ParameterDirection.Input)

            Dim param19 = DataMaster.oSQL.Paramertic.MkParam("@id1", SqlDbType.Int, 0, ParameterDirection.Input)
            ' @hID goes in first, ahead of the same sequence of parameters the add path builds.
            obsParam.Add(param0)
            obsParam.Add(param1)
            obsParam.Add(param2)
            obsParam.Add(param3)
            obsParam.Add(param8)
            obsParam.Add(param9)

            obsParam.Add(param14)
            obsParam.Add(param15)
            obsParam.Add(param17)
            obsParam.Add(param22)
            obsParam.Add(param28)

            obsParam.Add(param33)
            obsParam.Add(param34)
            obsParam.Add(param35)
            obsParam.Add(param36)
            obsParam.Add(param37)
            obsParam.Add(param38)
            obsParam.Add(param39)
            obsParam.Add(param40)
            obsParam.Add(param50)
            obsParam.Add(param51)
            obsParam.Add(param52)

            obsParam.Add(param19)
            DataMaster.oSQL.Paramertic.RunStored("usp_UpdateCustomerVendor", eConnString.BussinessOrData, obsParam, -100)
            ' The first list element's SqlValue is read as a boolean. When it is False, the third
            ' element's value is shown and the handler returns.
            Dim bs As SqlTypes.SqlBoolean = obsParam(0).SqlValue
            If bs = False Then
                MessageBox.Show(obsParam(2).Value.ToString)
                Exit Sub
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub
    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Dims this form to 10% opacity while the ListMaster dialog is open modally, then disposes the
    ''' dialog and restores full opacity.
    ''' </summary>
    Private Sub lblItem_DoubleClick(sender As Object, e As EventArgs)
        Try
            Me.Opacity = 0.1
            Dim frm As New ListMaster
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
            Me.Opacity = 1.0
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    Private Sub frmEmployee_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Runs once the form is visible and the navigator is set up. A positive myAccID is first
        ' checked against acclist, and the navigator moves only when that row exists.
        If _myAccID > 0 Then
            Dim obv = DataMaster.oSQL.Run.GetValue("SELECT hID FROM acclist where hID =" & _myAccID.ToString)
            If Not obv Is Nothing Then
                With RecNavigator1
                    .GotoID(CInt(obv))
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens a preview of PatientList.rpt with the group tree and its toolbar button hidden. The
    ''' other SetDefault settings of sCrystalAttribs are left as they are.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Dim o As New HisabSys.sCrystalAttribs
        o.SetDefault()
        o.WinTitle = "Patient List"
        o.DisplayGroupTree = False
        o.ShowGroupTreeButton = False
        HisabSAP.Reports.Preview("PatientList.rpt", o, "", Nothing, Nothing)
    End Sub
End Class
End Namespace
