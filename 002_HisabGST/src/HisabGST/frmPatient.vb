' Maintains patient accounts, stored as an acclist row plus a matching accDetails row keyed by
' accID. The obs binding source follows the record navigator over acclist and feeds the name,
' address, GSTN, date, under-group and state controls. After every move, obs1 is reloaded with
' that account's accDetails row and feeds the remaining controls. The add, edit and delete cycle
' is driven by oAEM1 events: Before handlers check permissions and guard conditions and cancel
' through e.Cancel, the save handlers send every field to stored procedures, and the delete
' handler removes both rows.
Imports System.ComponentModel
Imports HisabSys
Imports HisabGST.HisabError

Namespace HisabGST
Public Class frmPatient
    ''' <summary>
    ''' obs is positioned by RecNavigator1 on an acclist row. obs1 is replaced on each navigation
    ''' with the accDetails rows for obs.Current("hID"), so the two stay in step only through
    ''' AfterNavigation.
    ''' </summary>
    Private obs As New BindingSource(), obs1 As New BindingSource()
    Private ReadOnly oACC1 As New oAccounts
    Dim oldUnderGroup As String = ""
    Dim oldIs_Ledger As Integer = 0
    Private strhGUID As String = ""
    ''' <summary>
    ''' A caller sets this through myAccID before showing the form. When it is above zero,
    ''' frmPatient_Shown moves the navigator to that account; zero leaves the navigator at its
    ''' default position.
    ''' </summary>
    Private _myAccID As Integer = 0
    Public Property myAccID() As Integer
        Get
            Return _myAccID
        End Get
        Set(ByVal Value As Integer)
            _myAccID = Value
        End Set
    End Property


    ''' <summary>
    ''' Fills the three lookup combos before any binding is made, then binds each control to obs
    ''' (acclist columns) or obs1 (accDetails columns). Every combo starts with SelectedIndex -1, so
    ''' nothing appears chosen until bound data or add-mode defaults set a value.
    ''' </summary>
    Private Sub frmPatient_DE() Handles Me.DE
        Try
            With Me.cboRoute
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = DataMaster.oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=2 ORDER BY nm", -100)
                .SelectedIndex = -1
            End With
            With Me.cboUnderGroup
                ' Only acclist rows with is_ledger above zero and not inactive are offered as
                ' groups. Patients are saved with is_ledger 0, so a patient can never be picked as
                ' another patient's group.
                .DataSource = DataMaster.oSQL.openQuery("SELECT nm,hID FROM acclist WHERE is_ledger>0 AND is_inactive = 'False' ORDER BY nm", eConnString.BussinessOrData, -100)
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .SelectedIndex = -1
            End With
            With Me.cboState
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = DataMaster.oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=9 ORDER BY nm", -100)
                .SelectedIndex = -1
            End With

            Me.txtNM.SetBindTrim(obs, "nm", False)
            Me.txtProprietor.SetBindTrim(obs, "accAlias", False)
            Me.TxtAddress.SetBindTrim(obs, "identifier", False)
            Me.txtGSTN.SetBindTrim(obs, "GSTN", False)
            Me.dtJournalDt.SetBind(obs, "GSTNDT", False)
            ' The accDetails columns have generic names (T1 to T8, N1, N2, id1); the control bound
            ' to each one is the only guide to what it holds. The same mapping is repeated by hand
            ' in both save handlers.
            Me.txtContact.SetBindTrim(obs1, "T1", False)
            Me.txtCrPeriod.SetBindTrim(obs1, "N1", False)
            Me.txtCreditAmt.SetBindTrim(obs1, "N2", False)
            Me.cboRoute.SetBind(obs1, "id1", "SelectedValue", False)
            Me.cboUnderGroup.SetBind(obs, "underGroupID", "SelectedValue", False)
            Me.cboSEX.SetBind(obs1, "T3", "Text", False)
            Me.txtBank.SetBindTrim(obs1, "T2", False)
            Me.txtRegNo.SetBindTrim(obs1, "T4", False)
            Me.txtPIN.SetBindTrim(obs1, "T5", False)
            Me.cboState.SetBind(obs, "StateCode", "SelectedValue", False)
            Me.txtSecurity.SetBindTrim(obs1, "T7", False)
            Me.txtEmail.SetBindTrim(obs1, "T8", False)

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub



    ''' <summary>
    ''' Runs before the DE bindings are used. It wires oAEM1 to the form's Add, Edit, Delete and
    ''' Exit buttons and scopes the navigator to patient rows.
    ''' </summary>
    Private Sub frmPatient_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.CancelButton = Me.btnExit
            With Me.oAEM1
                .setTagInvert(Me.btnFind)
                .setTagInvert(Me.btnPrint)
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, Me.btnAdd, Me.btnEdit, Me.btnDelete, Me.btnExit)
                .CancelByEsc = True
            End With
            With RecNavigator1
                .SetConnString()
                ' The filter is set before SetPARENT, so the navigator works only over acclist
                ' rows with is_ledger below 2 and PrimaryLavelID 35. btnFind_Click reuses this
                ' exact filter text, so the lookup list and the navigator show the same set of
                ' rows.
                .TableParent.Filter = "is_ledger<2 AND PrimaryLavelID = 35"
                .SetPARENT(obs, "acclist", "hID")

            End With
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps obs1 in step with the current acclist row so that the accDetails-bound controls show
    ''' the same account.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(ByVal e As CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If (obs.Count > 0) Then
                obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM accDetails WHERE accID = " & CInt(obs.Current("hID")).ToString(), -100)
            Else
                ' With no current account, the always-false WHERE clause still returns the
                ' accDetails columns with no rows. The obs1 bindings then keep a valid schema
                ' instead of losing their data source.
                obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM accDetails WHERE 1 = 0", -100)
            End If


        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a pick list of patients and moves the navigator to the chosen one.
    ''' </summary>
    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        Try
            Dim ret As String = ""
            ZENVAREX.Dialogs.LookList.Title2 = "Patient List"
            ZENVAREX.Dialogs.LookList.CaptionList = "Name,Address"
            ' There are three widths for the three selected columns (nm, identifier, hID). Only
            ' two captions are given, and hID gets width 0, so it is carried along but not shown.
            ZENVAREX.Dialogs.LookList.WidthList = "250,200,0"
            ZENVAREX.Dialogs.LookList.WindowSize = New Size(450, 500)
            ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            ret = ZENVAREX.Dialogs.LookList.Show("select nm,identifier,hID FROM acclist WHERE " & Me.RecNavigator1.TableParent.Filter & " ORDER BY nm", 2, "Patient", Nothing, 3)
            ' A result other than Nothing is taken as an acclist hID and converted with CInt
            ' before navigating.
            If ret IsNot Nothing Then
                Me.RecNavigator1.GotoID(CInt(ret))
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeAdd(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeAdd
        If LocalUsrRole.AddCustomer = False Then
            MessageBox.Show("You are not authorised to add customer")
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Runs only in add mode, preselecting fixed route, under-group and state IDs. The under-group
    ''' default 35 is the same value the navigator filter requires for PrimaryLavelID. In edit mode
    ''' the bound values are left untouched.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddEdit

        Try
            If (Me.oAEM1.addmode) Then
                Me.cboRoute.SelectedValue = 77
                Me.cboUnderGroup.SelectedValue = 35
                Me.cboState.SelectedValue = 19
                ' Clearing the date makes dtJournalDt.IsEmpty true, so a new record saves a null
                ' GSTNDT unless the user picks a date.
                Me.dtJournalDt.Value = Nothing
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Checks the name first, then the route. Only the first failing check shows its message and
    ''' gets focus: a blank name with no route reports just "Name Blank". The under-group and state
    ''' are not checked here.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim myValid As Boolean = False


            If Me.txtNM.Text.Trim = "" Then
                Msg.Show("Name Blank", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)
                myValid = False
                Me.txtNM.Focus()
            ElseIf Me.cboRoute.SelectedIndex = -1 Then
                Msg.Show("Select Route", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)
                myValid = False
                Me.cboRoute.Focus()
            Else
                myValid = True
            End If

            e.Cancel = Not myValid
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    Private Sub oAEM1_OnAddSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            Dim PrimaryLavel As Integer
            ' The new account's PrimaryLavelID is copied from the acclist row of the chosen
            ' under-group, so it follows the group rather than being fixed by this form.
            PrimaryLavel = CInt(DataMaster.oSQL.Run.GetValue("SELECT PrimaryLavelID FROM acclist WHERE hID = " & CInt(Me.cboUnderGroup.SelectedValue).ToString))
            ' Later the code reads prm.Item(0) as a SqlBoolean result and prm.Item(2) as a
            ' message. The named parameters appended below therefore come after whatever entries
            ' this call puts first, and they must not be inserted at the front.
            Dim prm As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            Dim prmSV1 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@nm", SqlDbType.VarChar, Me.txtNM.Text.Trim.ToString, ParameterDirection.Input)
            Dim prmSV2 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@underGroupID", SqlDbType.Int, Me.cboUnderGroup.SelectedValue.ToString, ParameterDirection.Input)
            Dim prmSV3 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@PrimaryLavelID", SqlDbType.Int, PrimaryLavel.ToString, ParameterDirection.Input)
            Dim prmSV4 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@accAlias", SqlDbType.NVarChar, Me.txtProprietor.Text.Trim.ToString, ParameterDirection.Input)
            Dim prmSV5 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@identifier", SqlDbType.NVarChar, Me.TxtAddress.Text.Trim.ToString, ParameterDirection.Input)
            Dim prmSV6 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@GSTN", SqlDbType.VarChar, Me.txtGSTN.Text.Trim.ToString, ParameterDirection.Input)

            'acclist extra fields
            Dim prmSV7 As SqlClient.SqlParameter
            If Me.dtJournalDt.IsEmpty Then
                prmSV7 = DataMaster.oSQL.Paramertic.MkParam("@GSTNDT", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                ' A picked date is passed as its long date text into a Date parameter. An empty
                ' picker sends SqlDateTime.Null instead.
                prmSV7 = DataMaster.oSQL.Paramertic.MkParam("@GSTNDT", SqlDbType.Date, Me.dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            End If

            Dim prmSV8 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@StateCode", SqlDbType.Int, Me.cboState.SelectedValue.ToString, ParameterDirection.Input)
            ' is_ledger 0 keeps the saved row inside the navigator's is_ledger<2 filter, so the
            ' new patient can be reached by navigation and by Find.
            Dim prmSV9 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@is_ledger", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim prmSV10 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, update_by.ToString, ParameterDirection.Input)

            'accDetails extra fields
            Dim prmSV11 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, Me.txtContact.Text.Trim.ToString, ParameterDirection.Input)
            Dim prmSV12 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T2", SqlDbType.VarChar, Me.txtBank.Text.Trim.ToString, ParameterDirection.Input)
            Dim prmSV13 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T3", SqlDbType.VarChar, Me.cboSEX.Text.Trim.ToString, ParameterDirection.Input)
            Dim prmSV14 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T4", SqlDbType.VarChar, Me.txtRegNo.Text.Trim.ToString, ParameterDirection.Input)
            Dim prmSV15 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T5", SqlDbType.VarChar, Me.txtPIN.Text.Trim.ToString, ParameterDirection.Input)
            ' T6 has no control on this form and is always sent empty, both here and on edit.
            Dim prmSV16 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T6", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim prmSV17 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T7", SqlDbType.VarChar, Me.txtSecurity.Text.Trim.ToString, ParameterDirection.Input)
            Dim prmSV18 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T8", SqlDbType.VarChar, Me.txtEmail.Text.Trim.ToString, ParameterDirection.Input) 'Email
            ' N1 and N2 pass the raw, untrimmed text of the credit boxes into Int parameters,
            ' unlike the text fields above.
            Dim prmSV19 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@N1", SqlDbType.Int, Me.txtCrPeriod.Text.ToString, ParameterDirection.Input)
            Dim prmSV20 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@N2", SqlDbType.Int, Me.txtCreditAmt.Text.ToString, ParameterDirection.Input)
            Dim prmSV21 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@N3", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim prmSV22 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@id1", SqlDbType.Int, Me.cboRoute.SelectedValue.ToString, ParameterDirection.Input)


            prm.Add(prmSV1)
            prm.Add(prmSV2)
            prm.Add(prmSV3)
            prm.Add(prmSV4)
            prm.Add(prmSV5)
            prm.Add(prmSV6)
            prm.Add(prmSV7)
            prm.Add(prmSV8)
            prm.Add(prmSV9)
            prm.Add(prmSV10)

            prm.Add(prmSV11)
            prm.Add(prmSV12)
            prm.Add(prmSV13)
            prm.Add(prmSV14)
            prm.Add(prmSV15)
            prm.Add(prmSV16)
            prm.Add(prmSV17)
            prm.Add(prmSV18)
            prm.Add(prmSV19)
            prm.Add(prmSV20)
            prm.Add(prmSV21)
            prm.Add(prmSV22)

            DataMaster.oSQL.Paramertic.RunStored("usp_AddCustomerVendor", eConnString.BussinessOrData, prm, -100)
            ' A false flag shows the returned message and cancels the save, so the entry stays.
            If CType(prm.Item(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(prm.Item(2).Value.ToString)
                e.Cancel = True
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Blocks editing when there is no current row or the current hID is 100 or below. For example,
    ''' hID 100 is refused and hID 101 passes.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeEdit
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
        ' This permission check sits outside the Try. It runs even after the account checks have
        ' already cancelled, so a user can see two messages for one attempt.
        If LocalUsrRole.EditCustomer = False Then
            MessageBox.Show("You are not authorised to edit customer")
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' The permission check comes first and exits at once, so no account or journal query runs for
    ''' a user without delete rights.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeDel
        If LocalUsrRole.DeleteCustomer = False Then
            MessageBox.Show("You are not authorised to delete customer")
            e.Cancel = True
            Exit Sub
        End If
        Try
            Dim resultint As Integer
            If obs.Count > 0 Then
                ' The checks do not return early. An hID of 100 or below that also has journal
                ' rows shows both messages, and each one sets e.Cancel.
                If obs.Current("hID") <= 100 Then
                    MessageBox.Show("This is an reserve account delete not possible")
                    e.Cancel = True
                End If
                ' Counts journal rows where this account is the debit account. Any count above
                ' zero blocks the delete.
                resultint = DataMaster.oSQL.Run.GetValue("SELECT COUNT(DrAccID) FROM journal WHERE DrAccID = " & CInt(obs.Current("hID")).ToString)

                If resultint > 0 Then
                    Msg.Show("Transaction present account delete not possible", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)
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
    ''' Asks for confirmation, showing the record's name. Button2 is the default, so pressing Enter
    ''' does not confirm. A Yes deletes the acclist row and then the accDetails rows; any other
    ''' answer cancels through e.Cancel.
    ''' </summary>
    Private Sub oAEM1_OnDel(sender As Object, e As CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim str As String = ""
            str = vbCrLf & vbCrLf & "Name: " & Me.txtNM.Text.ToString
            Msg.FontSize = 12
            Msg.FillColor = Color.FromArgb(214, 227, 250)
            Dim dgf As eYesNoANS = Msg.Show("Want to delete this record ?" & str, "Member.", Msg.eMsgBtns.YesNo, Msg.eMsgIcon.Question, Msg.eMsgBtnDefault.Button2)
            If (dgf = eYesNoANS.Yes) Then

                Dim tblname As String = "acclist"
                ' Both delete expressions read obs.Current("hID") before the navigator moves. The
                ' acclist delete on hID and the accDetails delete on accID therefore target the
                ' same account.
                Dim tblExp As String = GetExpr("hID", obs.Current("hID"), eDataType.Numeric)
                DataMaster.oSQL.Run.DeleteCommand(tblname, tblExp, eConnString.BussinessOrData)

                Dim tblnamed As String = "accDetails"
                tblExp = GetExpr("accID", obs.Current("hID"), eDataType.Numeric)
                DataMaster.oSQL.Run.DeleteCommand(tblnamed, tblExp, eConnString.BussinessOrData)


            Else
                e.Cancel = True
            End If
            Me.Refresh()
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Updates the current account through usp_UpdateCustomerVendor. The status and message
    ''' handling is the same as on add: a false flag in prm.Item(0) shows prm.Item(2) and cancels.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            Dim PrimaryLavel As Integer
            PrimaryLavel = CInt(DataMaster.oSQL.Run.GetValue("SELECT PrimaryLavelID FROM acclist WHERE hID = " & CInt(Me.cboUnderGroup.SelectedValue).ToString))

            Dim prm As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            ' @hID is taken from the navigator's current row, not from a control, so it identifies
            ' the record that was open when editing began.
            Dim prmSV0 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current("hID"), ParameterDirection.Input)
            Dim prmSV1 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@nm", SqlDbType.VarChar, Me.txtNM.Text.Trim.ToString, ParameterDirection.Input)
            Dim prmSV2 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@underGroupID", SqlDbType.Int, Me.cboUnderGroup.SelectedValue.ToString, ParameterDirection.Input)
            Dim prmSV3 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@PrimaryLavelID", SqlDbType.Int, PrimaryLavel.ToString, ParameterDirection.Input)
            Dim prmSV4 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@accAlias", SqlDbType.NVarChar, Me.txtProprietor.Text.Trim.ToString, ParameterDirection.Input)
            Dim prmSV5 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@identifier", SqlDbType.NVarChar, Me.TxtAddress.Text.Trim.ToString, ParameterDirection.Input)
            Dim prmSV6 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@GSTN", SqlDbType.VarChar, Me.txtGSTN.Text.Trim.ToString, ParameterDirection.Input)
            Dim prmSV7 As SqlClient.SqlParameter
            If Me.dtJournalDt.IsEmpty Then
                prmSV7 = DataMaster.oSQL.Paramertic.MkParam("@GSTNDT", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                prmSV7 = DataMaster.oSQL.Paramertic.MkParam("@GSTNDT", SqlDbType.Date, Me.dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            End If

            Dim prmSV8 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@StateCode", SqlDbType.Int, Me.cboState.SelectedValue.ToString, ParameterDirection.Input)
            Dim prmSV9 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@is_ledger", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim prmSV10 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, update_by.ToString, ParameterDirection.Input)
            'accDetails extra fields
            Dim prmSV11 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, Me.txtContact.Text.Trim.ToString, ParameterDirection.Input)
            Dim prmSV12 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T2", SqlDbType.VarChar, Me.txtBank.Text.Trim.ToString, ParameterDirection.Input)
            Dim prmSV13 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T3", SqlDbType.VarChar, Me.cboSEX.Text.Trim.ToString, ParameterDirection.Input)
            Dim prmSV14 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T4", SqlDbType.VarChar, Me.txtRegNo.Text.Trim.ToString, ParameterDirection.Input)
            Dim prmSV15 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T5", SqlDbType.VarChar, Me.txtPIN.Text.Trim.ToString, ParameterDirection.Input)
            Dim prmSV16 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T6", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim prmSV17 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T7", SqlDbType.VarChar, Me.txtSecurity.Text.Trim.ToString, ParameterDirection.Input)
            Dim prmSV18 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T8", SqlDbType.VarChar, Me.txtEmail.Text.Trim.ToString, ParameterDirection.Input) 'Email
            Dim prmSV19 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@N1", SqlDbType.Int, Me.txtCrPeriod.Text.ToString, ParameterDirection.Input)
            Dim prmSV20 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@N2", SqlDbType.Int, Me.txtCreditAmt.Text.ToString, ParameterDirection.Input)
            Dim prmSV21 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@N3", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim prmSV22 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@id1", SqlDbType.Int, Me.cboRoute.SelectedValue.ToString, ParameterDirection.Input)


            prm.Add(prmSV0)
            prm.Add(prmSV1)
            prm.Add(prmSV2)
            prm.Add(prmSV3)
            prm.Add(prmSV4)
            prm.Add(prmSV5)
            prm.Add(prmSV6)
            prm.Add(prmSV7)
            prm.Add(prmSV8)
            prm.Add(prmSV9)
            prm.Add(prmSV10)

            prm.Add(prmSV11)
            prm.Add(prmSV12)
            prm.Add(prmSV13)
            prm.Add(prmSV14)
            prm.Add(prmSV15)
            prm.Add(prmSV16)
            prm.Add(prmSV17)
            prm.Add(prmSV18)
            prm.Add(prmSV19)
            prm.Add(prmSV20)
            prm.Add(prmSV21)
            prm.Add(prmSV22)

            DataMaster.oSQL.Paramertic.RunStored("usp_UpdateCustomerVendor", eConnString.BussinessOrData, prm, -100)
            If CType(prm.Item(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(prm.Item(2).Value.ToString)
                e.Cancel = True
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lets the user maintain the route list in the ListMaster form, then reloads the route combo
    ''' while keeping the current choice.
    ''' </summary>
    Private Sub lblItem_DoubleClick(sender As Object, e As EventArgs) Handles lblItem.DoubleClick
        Try
            Dim temp As Integer = 0
            ' The route is saved before the reload because replacing DataSource resets the
            ' selection. If 77 was selected, it is reapplied afterwards when a record is loaded.
            temp = CInt(Me.cboRoute.SelectedValue)
            ' The form is dimmed to 0.1 opacity while the modal list editor is open and restored
            ' to 1.0 after the reload.
            Me.Opacity = 0.1
            Dim openNewForm As New ListMaster
            openNewForm.ShowDialog()
            openNewForm.Dispose()
            openNewForm = Nothing
            Me.cboRoute.DataSource = DataMaster.oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=2 ORDER BY nm", -100)
            If obs.Count > 0 Then Me.cboRoute.SelectedValue = temp Else Me.cboRoute.SelectedIndex = -1
            Me.Opacity = 1.0
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after Load has configured the navigator. It checks that _myAccID exists in acclist
    ''' before calling GotoID; an unknown ID returns Nothing and the navigator stays where it is.
    ''' </summary>
    Private Sub frmPatient_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If (Me._myAccID > 0) Then
            Dim R As Object = DataMaster.oSQL.Run.GetValue("SELECT hID FROM acclist where hID =" & Me._myAccID.ToString)
            If R IsNot Nothing Then Me.RecNavigator1.GotoID(CInt(R))
        End If
    End Sub

    ''' <summary>
    ''' Opens the discharge dialog for the current patient, passing its hID through
    ''' frmDischarge.myAccID. The dialog result is not used, and the form is disposed in Finally
    ''' whether or not ShowDialog throws.
    ''' </summary>
    Private Sub CDischarge_Click(sender As Object, e As EventArgs) Handles CDischarge.Click
        Dim myForm As New frmDischarge()
        myForm.myAccID = CInt(obs.Current("hID").ToString())

        Try
            If myForm.ShowDialog() = DialogResult.OK Then
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        Finally
            myForm.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Previews the PatientList.rpt report with default viewer settings, a "Patient List" title and
    ''' the group tree panel and its button hidden. No selection formula or parameters are passed.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Dim winDP As sCrystalAttribs
        winDP.SetDefault()
        winDP.WinTitle = "Patient List"
        winDP.DisplayGroupTree = False
        winDP.ShowGroupTreeButton = False
        HisabSAP.Reports.Preview("PatientList.rpt", winDP, "", Nothing, Nothing)
    End Sub
End Class
End Namespace
