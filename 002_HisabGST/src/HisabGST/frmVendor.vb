' Maintains supplier accounts: a main row in acclist and a companion row of details in accDetails,
' each shown through its own BindingSource. RecNavigator1 fills obs with acclist rows that pass
' its filter, and after every move AfterNavigation reloads obs1 with the accDetails row for the
' current hID. oAEM1 runs the add, edit and delete cycle: the Before handlers can veto an action,
' OnAddSave and OnEditSave send every field to a stored procedure, and OnDel deletes the acclist
' row directly. A caller can set myAccID before the form is shown to open it on that account.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.oLIB
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Namespace HisabGST
''' <summary>
''' Bindings are set up in the DE handler, the navigator in Load, and the optional jump to an
''' account in Shown.
''' </summary>
Public Class frmVendor
    ''' <summary>
    ''' Fills the state list first because cboState is bound through SelectedValue. DataSource and
    ''' ValueMember must exist before that binding can map StateCode to a list entry. Main account
    ''' fields bind to obs and detail fields bind to obs1.
    ''' </summary>
    Private Sub frmVendor_DE() Handles Me.DE
        With Me.cboState
            ' Lists only ListMaster rows whose underGroupID is 9, sorted by name. Setting
            ' SelectedIndex to -1 afterwards leaves nothing chosen until the binding supplies a
            ' StateCode.
            .DataSource = oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=9 ORDER BY nm", eConnString.BussinessOrData, -100)
            .DisplayMember = "nm"
            .ValueMember = "hID"
            .SelectedIndex = -1
        End With

        Try

            txtNM.SetBindTrim(obs, "nm", False)
            txtProprietor.SetBindTrim(obs, "accAlias", False)
            TxtAddress.SetBindTrim(obs, "identifier", False)
            txtGSTN.SetBindTrim(obs, "GSTN", False)
            dtJournalDt.SetBind(obs, "GSTNDT", False)


            ' The detail controls map onto the generic accDetails columns: T1 is the contact, T2
            ' the bank, T3 the PAN, T4 the registration number, T5 the PIN, T7 the security field
            ' and T8 the email. N1 to N3 hold the credit period, credit amount and distance. T6
            ' has no control, and both saves send it as an empty string.
            txtContact.SetBindTrim(obs1, "T1", False)
            txtCrPeriod.SetBindTrim(obs1, "N1", False)
            txtCreditAmt.SetBindTrim(obs1, "N2", False)
            txtDistance.SetBindTrim(obs1, "N3", False)
            txtBank.SetBindTrim(obs1, "T2", False)
            txtPAN.SetBindTrim(obs1, "T3", False)
            txtRegNo.SetBindTrim(obs1, "T4", False)
            txtPIN.SetBindTrim(obs1, "T5", False)
            ' StateCode is bound to obs, so it belongs to the acclist row even though it sits
            ' among the detail bindings.
            cboState.SetBind(obs, "StateCode", "SelectedValue", False)
            txtSecurity.SetBindTrim(obs1, "T7", False)
            txtEmail.SetBindTrim(obs1, "T8", False)

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' In VB each name gets its own new BindingSource. obs follows the navigator's acclist rows,
    ''' and obs1 holds only the accDetails result for the current obs row.
    ''' </summary>
    Private obs, obs1 As New BindingSource
    Private Sub frmVendor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Pressing Esc clicks btnExit, which closes the form.
            Me.CancelButton = Me.btnExit

            With Me.oAEM1
                .setTagInvert(Me.btnFind)
                .setTagInvert(Me.btnPrint)
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, Me.btnAdd, Me.btnEdit, Me.btnDelete, Me.btnExit)
                .CancelByEsc = True
            End With
            With Me.RecNavigator1
                .SetConnString()
                ' The lookup in btnFind_Click reuses this filter string, so editing it changes
                ' both the navigator and the lookup. New records are saved with PrimaryLavelID 36
                ' and is_ledger 0 so that they pass this filter.
                .TableParent.Filter = "is_ledger<2 AND is_inactive = 'False' AND PrimaryLavelID = 36"
                ' Connects obs to acclist keyed on hID. AfterNavigation reads obs.Current("hID")
                ' through this link.
                .SetPARENT(obs, "acclist", "hID")
            End With
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs after each navigation. When the current account has hID 205, obs1 gets the accDetails
    ''' rows whose accID is 205.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then
                ' CInt turns the key into a number before it is joined into the SQL text.
                obs1.DataSource = oSQL.openQuery("SELECT T1,T2,T3,T4,T5,T6,T7,T8,N1,N2,N3,id1 FROM accDetails WHERE accID = " & CInt(obs.Current("hID")).ToString, -100)
            Else
                ' With no accounts, the query selects the same columns with WHERE 1 = 0, which
                ' returns no rows. obs1 keeps the column names its bindings need, and the detail
                ' controls show nothing.
                obs1.DataSource = oSQL.openQuery("SELECT T1,T2,T3,T4,T5,T6,T7,T8,N1,N2,N3,id1 FROM accDetails WHERE 1 = 0", -100)
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Opens a lookup list of the filtered accounts and moves the navigator to the one chosen. A
    ''' Nothing result leaves the current record unchanged.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Try
            Dim myID As String = ""
            With New HisabSys.ZENVAREX.Dialogs.LookList
                .Title2 = "Supplier List"
                .CaptionList = "Name,Address"
                ' There are three width entries for the three selected columns. Width 0 keeps hID
                ' out of sight while it remains the returned value.
                .WidthList = "250,200,0"
                .WindowSize = New Size(450, 500)
                .HighlighterColor = Color.Plum
                myID = .Show("select nm,identifier,hID FROM acclist WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY nm", 2, "SUPPLIER / VENDOR", Nothing, 3)
            End With
            If Not myID Is Nothing Then
                With Me.RecNavigator1
                    .GotoID(myID)
                End With
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The only rule checked is that the trimmed name is not blank. A blank name sets e.Cancel,
    ''' which stops the save and puts focus back in the name box. The Yes/No answer to the message
    ''' is not read.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim validFlag As Boolean = False
            If txtNM.Text.Trim = "" Then
                Msg.Show("Name Blank", Me.Text, Msg.eMsgBtns.YesNo, Msg.eMsgIcon.Exclamation)
                validFlag = False
                txtNM.Focus()
            Else
                validFlag = True
            End If
            e.Cancel = Not validFlag
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the parameters for usp_AddCustomerVendor from the controls. Text values are trimmed.
    ''' underGroupID and PrimaryLavelID are fixed at 36 and is_ledger at 0, which matches the
    ''' navigator filter so the new account can appear in the list.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try

            Dim CollectionA As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            Dim ParamNM As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@nm", SqlDbType.NVarChar, Me.txtNM.Text.Trim.ToString, ParameterDirection.Input)
            Dim ParamunderGroupID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@underGroupID", SqlDbType.Int, 36, ParameterDirection.Input)
            Dim ParamPrimaryLavelID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@PrimaryLavelID", SqlDbType.Int, 36, ParameterDirection.Input)
            Dim ParaaccAlias As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@accAlias", SqlDbType.NVarChar, Me.txtProprietor.Text.Trim.ToString, ParameterDirection.Input)
            Dim Parammob As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@identifier", SqlDbType.NVarChar, Me.TxtAddress.Text.Trim.ToString, ParameterDirection.Input)
            Dim ParamGSTN As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@GSTN", SqlDbType.NVarChar, Me.txtGSTN.Text.Trim.ToString, ParameterDirection.Input)
            Dim ParamGSTNDT
            ' An empty date picker sends SqlDateTime.Null, so the registration date column gets
            ' NULL. Otherwise the date goes as a long date string for the Date parameter to
            ' convert.
            If dtJournalDt.IsEmpty Then
                ParamGSTNDT = oSQL.Paramertic.MkParam("@GSTNDT", SqlDbType.Date, SqlDateTime.Null, ParameterDirection.Input)
            Else
                ParamGSTNDT = oSQL.Paramertic.MkParam("@GSTNDT", SqlDbType.Date, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            End If

            ' If no state is selected, SelectedValue is Nothing and ToString throws. The catch
            ' block then reports the error and cancels the save. OnAddEdit gives new records a
            ' default state, so this mostly arises after the user clears the combo.
            Dim ParamStateCode As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@StateCode", SqlDbType.Int, cboState.SelectedValue.ToString, ParameterDirection.Input)
            Dim Paramis_ledger As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@is_ledger", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim ParamCreate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, update_by.ToString, ParameterDirection.Input)
            Dim ParamT1 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T1", SqlDbType.NVarChar, Me.txtContact.Text.Trim.ToString, ParameterDirection.Input)
            Dim ParamT2 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T2", SqlDbType.NVarChar, Me.txtBank.Text.Trim.ToString, ParameterDirection.Input)
            Dim ParamT3 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T3", SqlDbType.NVarChar, Me.txtPAN.Text.Trim.ToString, ParameterDirection.Input)
            Dim ParamT4 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T4", SqlDbType.NVarChar, Me.txtRegNo.Text.Trim.ToString, ParameterDirection.Input)
            Dim ParamT5 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T5", SqlDbType.NVarChar, Me.txtPIN.Text.Trim.ToString, ParameterDirection.Input)
            Dim ParamT6 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T6", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim ParamT7 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T7", SqlDbType.NVarChar, Me.txtSecurity.Text.Trim.ToString, ParameterDirection.Input)
            Dim ParamT8 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T8", SqlDbType.NVarChar, Me.txtEmail.Text.Trim.ToString, ParameterDirection.Input)
            Dim ParamN1 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@N1", SqlDbType.Int, Me.txtCrPeriod.Text.ToString, ParameterDirection.Input)
            Dim ParamN2 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@N2", SqlDbType.Int, Me.txtCreditAmt.Text.ToString, ParameterDirection.Input)
            Dim ParamN3 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@N3", SqlDbType.Int, Me.txtDistance.Text.ToString, ParameterDirection.Input)
            Dim Paramid1 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@id1", SqlDbType.Int, Nothing, ParameterDirection.Input)


            ' Parameters are added by name. The result checks below read entries 0 and 2 of this
            ' list, so any change to how the list is built or filled must keep those positions in
            ' mind.
            CollectionA.Add(ParamNM)
            CollectionA.Add(ParamunderGroupID)
            CollectionA.Add(ParamPrimaryLavelID)
            CollectionA.Add(ParaaccAlias)
            CollectionA.Add(Parammob)
            CollectionA.Add(ParamGSTN)
            CollectionA.Add(ParamGSTNDT)
            CollectionA.Add(ParamStateCode)
            CollectionA.Add(Paramis_ledger)
            CollectionA.Add(ParamCreate)
            CollectionA.Add(ParamT1)
            CollectionA.Add(ParamT2)
            CollectionA.Add(ParamT3)
            CollectionA.Add(ParamT4)
            CollectionA.Add(ParamT5)
            CollectionA.Add(ParamT6)
            CollectionA.Add(ParamT7)
            CollectionA.Add(ParamT8)
            CollectionA.Add(ParamN1)
            CollectionA.Add(ParamN2)
            CollectionA.Add(ParamN3)
            CollectionA.Add(Paramid1)

            'Call stored procedure
            oSQL.Paramertic.RunStored("usp_AddCustomerVendor", eConnString.BussinessOrData, CollectionA, -100)

            ' After the procedure runs, entry 0 is compared with SqlBoolean.False. When it is
            ' False, entry 2's value is shown as the message and e.Cancel tells oAEM1 the save did
            ' not succeed.
            If CollectionA(0).SqlValue = SqlBoolean.False Then
                MessageBox.Show(CollectionA(2).Value.ToString)
                e.Cancel = True
            Else

            End If


        Catch ex As Exception
            ' Any exception, including a failed conversion or a database error, is reported and
            ' also cancels the save.
            HisabError.clsCommon.ShowError(ex)
            e.Cancel = True
        End Try
    End Sub
    ''' <summary>
    ''' Accounts with an hID of 100 or lower are treated as reserved and cannot be edited. For
    ''' example, hID 100 is refused and hID 101 may be edited. An empty list is also refused.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        If obs.Count > 0 Then
            If obs.Current("hID") <= 100 Then
                MessageBox.Show("This is an reserve account edit is not possible")
                e.Cancel = True
            End If
        Else
            MessageBox.Show("No account")
            e.Cancel = True
        End If

    End Sub
    ''' <summary>
    ''' Applies the same reserved-id rule as editing, then counts journal rows where this account is
    ''' DrAccID. Any count above zero blocks the delete. The journal count runs even after the
    ''' reserved check has set e.Cancel, so both messages can appear.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        If obs.Count > 0 Then
            If obs.Current("hID") <= 100 Then
                MessageBox.Show("This is an reserve account delete not possible")
                e.Cancel = True
            End If

            ' Only the debit side of the journal is counted. An account that appears only in other
            ' journal columns does not block deletion here.
            Dim HasCountTrans As Integer = oSQL.Run.GetValue("SELECT COUNT(DrAccID) FROM journal WHERE DrAccID = " & CInt(obs.Current("hID")).ToString, eConnString.BussinessOrData)
            If HasCountTrans > 0 Then
                Msg.Show("Transaction present account delete not possible", Me.Text, Msg.eMsgBtns.YesNo, Msg.eMsgIcon.Exclamation)
                e.Cancel = True
            Else

            End If

        Else
            MessageBox.Show("No account")
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Holds the id being deleted only while OnDel runs. OnDel sets it back to 0 on every path.
    ''' </summary>
    Private tmpID As Integer = 0
    ''' <summary>
    ''' Asks for confirmation and shows the account name, with No as the default button. Yes deletes
    ''' the acclist row whose hID matches the current record, using a numeric expression built by
    ''' GetExpr. Any other answer sets e.Cancel so that oAEM1 keeps the record.
    ''' </summary>
    Private Sub oAEM1_OnDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Dim msg_str = ""
        msg_str = vbCrLf & vbCrLf & "Name: " & Me.txtNM.Text.ToString
        Msg.FontSize = 12.0!
        Msg.FillColor = Color.FromArgb(214, 227, 250)
        Select Case Msg.Show("Want to delete this record ?" & msg_str, "Member.", Msg.eMsgBtns.YesNo, Msg.eMsgIcon.Question, Msg.eMsgBtnDefault.Button2)
            Case eYesNoANS.Yes
                tmpID = obs.Current("hID").ToString
                ' Only the acclist row is deleted here; the matching accDetails row is not touched
                ' in this handler.
                oSQL.Run.DeleteCommand("acclist", GetExpr("hID", tmpID, eDataType.Numeric), eConnString.BussinessOrData)
            Case Else
                e.Cancel = True
        End Select
        tmpID = 0
    End Sub
    Private Sub oAEM1_OnEditSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            Dim CollectionE As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            Dim ParamHID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current("hID"), ParameterDirection.Input)
            Dim ParamNM As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@nm", SqlDbType.NVarChar, Me.txtNM.Text.Trim.ToString, ParameterDirection.Input)
            Dim ParamunderGroupID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@underGroupID", SqlDbType.Int, 36, ParameterDirection.Input)
            Dim ParamPrimaryLavelID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@PrimaryLavelID", SqlDbType.Int, 36, ParameterDirection.Input)
            Dim ParaaccAlias As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@accAlias", SqlDbType.NVarChar, Me.txtProprietor.Text.Trim.ToString, ParameterDirection.Input)
            Dim Parammob As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@identifier", SqlDbType.NVarChar, Me.TxtAddress.Text.Trim.ToString, ParameterDirection.Input)
            Dim ParamGSTN As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@GSTN", SqlDbType.NVarChar, Me.txtGSTN.Text.Trim.ToString, ParameterDirection.Input)
            Dim ParamGSTNDT
            If dtJournalDt.IsEmpty Then
                ParamGSTNDT = oSQL.Paramertic.MkParam("@GSTNDT", SqlDbType.Date, SqlDateTime.Null, ParameterDirection.Input)
            Else
                ParamGSTNDT = oSQL.Paramertic.MkParam("@GSTNDT", SqlDbType.Date, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            End If

            Dim ParamStateCode As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@StateCode", SqlDbType.Int, Me.cboState.SelectedValue.ToString, ParameterDirection.Input)
            Dim Paramis_ledger As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@is_ledger", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim ParamEdit As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, update_by.ToString, ParameterDirection.Input)
            Dim ParamT1 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T1", SqlDbType.NVarChar, Me.txtContact.Text.Trim.ToString, ParameterDirection.Input)
            Dim ParamT2 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T2", SqlDbType.NVarChar, Me.txtBank.Text.Trim.ToString, ParameterDirection.Input)
            Dim ParamT3 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T3", SqlDbType.NVarChar, Me.txtPAN.Text.Trim.ToString, ParameterDirection.Input)
            Dim ParamT4 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T4", SqlDbType.NVarChar, Me.txtRegNo.Text.Trim.ToString, ParameterDirection.Input)
            Dim ParamT5 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T5", SqlDbType.NVarChar, Me.txtPIN.Text.Trim.ToString, ParameterDirection.Input)
            Dim ParamT6 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T6", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim ParamT7 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T7", SqlDbType.NVarChar, Me.txtSecurity.Text.Trim.ToString, ParameterDirection.Input)
            Dim ParamT8 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T8", SqlDbType.NVarChar, Me.txtEmail.Text.Trim.ToString, ParameterDirection.Input)
            Dim ParamN1 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@N1", SqlDbType.Int, Me.txtCrPeriod.Text.ToString, ParameterDirection.Input)
            Dim ParamN2 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@N2", SqlDbType.Int, Me.txtCreditAmt.Text.ToString, ParameterDirection.Input)
            Dim ParamN3 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@N3", SqlDbType.Int, Me.txtDistance.Text.ToString, ParameterDirection.Input)
            Dim Paramid1 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@id1", SqlDbType.Int, Nothing, ParameterDirection.Input)


            ' @hID is the key that tells the update procedure which account the values belong to.
            ' It comes from obs.Current, not from any control.
            CollectionE.Add(ParamHID)
            CollectionE.Add(ParamNM)
            CollectionE.Add(ParamunderGroupID)
            CollectionE.Add(ParamPrimaryLavelID)
            CollectionE.Add(ParaaccAlias)
            CollectionE.Add(Parammob)
            CollectionE.Add(ParamGSTN)
            CollectionE.Add(ParamGSTNDT)
            CollectionE.Add(ParamStateCode)
            CollectionE.Add(Paramis_ledger)
            CollectionE.Add(ParamEdit)
            CollectionE.Add(ParamT1)
            CollectionE.Add(ParamT2)
            CollectionE.Add(ParamT3)
            CollectionE.Add(ParamT4)
            CollectionE.Add(ParamT5)
            CollectionE.Add(ParamT6)
            CollectionE.Add(ParamT7)
            CollectionE.Add(ParamT8)
            CollectionE.Add(ParamN1)
            CollectionE.Add(ParamN2)
            CollectionE.Add(ParamN3)
            CollectionE.Add(Paramid1)

            'Call stored procedure
            oSQL.Paramertic.RunStored("usp_UpdateCustomerVendor", eConnString.BussinessOrData, CollectionE, -100)

            If CollectionE(0).SqlValue = SqlBoolean.False Then
                MessageBox.Show(CollectionE(2).Value.ToString)
                e.Cancel = True
            Else

            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
            e.Cancel = True
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only in add mode, sets the state combo to the list value 19 and clears the registration
    ''' date. A new record therefore starts with a state already chosen and no date, and the save
    ''' then sends NULL for the date.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.addmode Then
                cboState.SelectedValue = 19
                dtJournalDt.Value = Nothing
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Builds report settings that hide the group tree, then previews repoVendorList.rpt with the
    ''' window titled "Vendor List".
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Dim nn As HisabSys.sCrystalAttribs = Nothing
        With nn
            .SetDefault()
            .WinTitle = "Vendor List"
            .DisplayGroupTree = False
            .ShowGroupTreeButton = False
        End With
        HisabSAP.Reports.Preview("repoVendorList.rpt", nn, "", Nothing, Nothing)
    End Sub
#Region "My Custom Code Section "
    ''' <summary>
    ''' Backs myAccID. The default of 0 means the Shown handler does no jump, and only values above
    ''' 0 trigger one.
    ''' </summary>
    Private _myAccID As Integer = 0
    Public Property myAccID() As Integer
        Get
            Return _myAccID
        End Get
        Set(ByVal value As Integer)
            _myAccID = value
        End Set
    End Property
    ''' <summary>
    ''' When myAccID is set, for example to 250, this first checks that acclist has a row with hID
    ''' 250. Only a non-Nothing result is passed to GotoID, so an id with no row leaves the
    ''' navigator where Load placed it.
    ''' </summary>
    Private Sub frmVendor_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        If _myAccID > 0 Then
            Dim myID
            myID = oSQL.Run.GetValue("SELECT hID FROM acclist where hID =" & _myAccID.ToString)
            If Not myID Is Nothing Then
                With Me.RecNavigator1
                    .GotoID(myID)
                End With
            End If
        End If
    End Sub
#End Region
End Class
End Namespace
