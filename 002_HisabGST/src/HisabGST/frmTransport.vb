' Maintains transporter accounts: acclist rows that pass the navigator filter, each paired with an
' accDetails row of extra text fields. RecNavigator1 moves through acclist records held in obs,
' and after each move AfterNavigation reloads obs1 with the accDetails row of the current hID, so
' the two sources together fill the bound controls. oAEM1 switches between add, edit and delete
' modes and raises the events handled here. BeforeSave checks the name, then OnAddSave or
' OnEditSave sends every field to a stored procedure. BeforeEdit and BeforeDel refuse ids up to
' 100, and OnDel asks for confirmation before deleting.
Imports HisabSys
Imports HisabSys.LIB
Imports HisabSys.oLIB, HisabSys.oLIB.Cmd, HisabSys.oLIB.Msg, HisabSys.oLIB.Text, HisabSys.oLIB.Colors
Imports HisabSys.DataMaster, HisabSys.DataMaster.oSQL, HisabSys.DataMaster.oSQL.Generator, HisabSys.DataMaster.oSQL.Paramertic

Imports CrystalDecisions.CrystalReports.Engine


Namespace HisabGST
Public Class frmTransport
    ''' <summary>
    ''' Holds the acclist records that RecNavigator1 navigates; the name, alias, identifier, GSTN,
    ''' GSTN date and state controls bind here.
    ''' </summary>
    Private obs As New BindingSource
    ''' <summary>
    ''' Holds the accDetails columns for obs.Current only, replaced on every navigation; the
    ''' contact, address, city, registration, PIN and remarks controls bind here.
    ''' </summary>
    Private obs1 As New BindingSource
    ''' <summary>
    ''' Written only in OnDel, from the current hID, just before that row is deleted.
    ''' </summary>
    Private tmpID As Integer = 0

    Public Property myAccID As Integer = 0

    Private Sub frmTransport_DE() Handles Me.DE
        ' The combo is filled before the StateCode binding below is made, so the stored StateCode
        ' values match ListMaster hID values of group 9. SelectedIndex -1 leaves no item chosen
        ' until a bound record supplies one.
        With cboState
            .DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=9 ORDER BY nm", HisabSys.eConnString.BussinessOrData, -100)
            .DisplayMember = "nm"
            .ValueMember = "hID"
            .SelectedIndex = -1

        End With


        Try
            ' Acclist columns bind to obs, while the T1 to T8 columns bind to obs1; because obs1
            ' is reloaded per record, these fields follow the record shown.
            txtNM.SetBindTrim(obs, "nm", False)
            txtProprietor.SetBindTrim(obs, "accAlias", False)
            TxtAddress.SetBindTrim(obs, "identifier", False)
            txtGSTN.SetBindTrim(obs, "GSTN", False)
            dtGSTNdt.SetBind(obs, "GSTNDT", False)
            txtContact.SetBindTrim(obs1, "T1", False)
            txtAddress2.SetBindTrim(obs1, "T2", False)
            txtCity.SetBindTrim(obs1, "T3", False)
            txtRegNo.SetBindTrim(obs1, "T4", False)
            txtPIN.SetBindTrim(obs1, "T5", False)
            ' Binds SelectedValue rather than text, so the record stores the ListMaster hID and
            ' the combo shows its nm.
            cboState.SetBind(obs, "StateCode", "SelectedValue", False)

            txtRemarks.SetBindTrim(obs1, "T8", False)


        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try


    End Sub

    Private Sub frmTransport_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            ' Setting CancelButton makes Esc raise btnExit.Click, which closes the form.
            Me.CancelButton = btnExit

            With oAEM1
                .setTagInvert(btnFind)
                .setTagInvert(btnPrint)
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
            End With

            With RecNavigator1
                .SetConnString()
                ' Only active ledger-level accounts under primary level 67 are navigated. btnFind
                ' inserts this same filter into its lookup query, so changing it changes both.
                .TableParent.Filter = "is_ledger<2 AND is_inactive = 'False' AND PrimaryLavelID = 67"
                ' Links obs to acclist keyed on hID. GotoID in btnFind and the hID reads elsewhere
                ' rely on that key.
                .SetPARENT(obs, "acclist", "hID")
            End With
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub RecNavigator1_AfterNavigation(e As ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then


                ' CInt forces the current hID to an integer before it is joined into the SQL text,
                ' so the WHERE clause holds only a number.
                obs1.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT T1,T2,T3,T4,T5,T6,T7,T8,N1,N2,N3,id1 FROM accDetails WHERE accID = " & CInt(obs.Current("hID")).ToString, -100)


            Else
                ' With no current account the query returns no rows but keeps the same columns, so
                ' the obs1 bindings still resolve and the detail fields show empty.
                obs1.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT T1,T2,T3,T4,T5,T6,T7,T8,N1,N2,N3,id1 FROM accDetails WHERE 1 = 0", -100)

            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub



    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        Try
            Dim Res As String = ""
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Transporter List"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "Name,Address"
            ' The third width of 0 hides the hID column of the query below while keeping it in the
            ' result.
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "250,200,0"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New System.Drawing.Size(450, 500)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            Res = HisabSys.ZENVAREX.Dialogs.LookList.Show("select nm,identifier,hID FROM acclist WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY nm", 2, "TRANSPORTER", Nothing, 3)


            ' A Nothing result leaves the navigator where it was; otherwise the returned text is
            ' converted to an id and the navigator moves to that record.
            If Res IsNot Nothing Then RecNavigator1.GotoID(CInt(Res))


        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try


    End Sub

    Private Sub oAEM1_OnAddEdit(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            ' Only a new record gets these defaults: the state with hID 19 and an empty GSTN date.
            ' Edits keep the bound values.
            If oAEM1.addmode = True Then
                cboState.SelectedValue = 19
                dtGSTNdt.Value = Nothing
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim tmpRes As Boolean = False
            ' The trimmed name is the only field checked before saving. A blank name cancels the
            ' save and puts focus back on the name box.
            If txtNM.Text.Trim = "" Then
                oLIB.Msg.Show("Name Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Information)
                tmpRes = False
                txtNM.Focus()
                e.Cancel = Not tmpRes
                Exit Sub
            End If
            tmpRes = True
            e.Cancel = Not tmpRes
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub oAEM1_OnAddSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            ' The parameters built below are appended after whatever MkParam3Collection puts in
            ' the list. After the call, index 0 is read as the outcome and index 2 as the message.
            Dim ps As List(Of SqlClient.SqlParameter) = MkParam3Collection(100)

            Dim p1, p2, p3, P4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19 As SqlClient.SqlParameter

            p1 = MkParam("@nm", SqlDbType.VarChar, txtNM.Text.Trim.ToString, ParameterDirection.Input)
            p2 = MkParam("@underGroupID", SqlDbType.Int, 22, ParameterDirection.Input)
            p3 = MkParam("@PrimaryLavelID", SqlDbType.Int, 67, ParameterDirection.Input)

            p4 = MkParam("@accAlias", SqlDbType.NVarChar, txtProprietor.Text.Trim.ToString, ParameterDirection.Input)
            p5 = MkParam("@identifier", SqlDbType.NVarChar, TxtAddress.Text.Trim.ToString, ParameterDirection.Input)
            p6 = MkParam("@GSTN", SqlDbType.VarChar, txtGSTN.Text.Trim.ToString, ParameterDirection.Input)
            Dim p6a
            ' An empty date picker sends a SQL null date; otherwise the picker's date is sent as
            ' long date text.
            If dtGSTNdt.IsEmpty Then
                p6a = MkParam("@GSTNDT", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                p6a = MkParam("@GSTNDT", SqlDbType.Date, dtGSTNdt.Value.ToLongDateString, ParameterDirection.Input)
            End If
            ' A state must be selected. With none, SelectedValue is Nothing, so ToString raises an
            ' exception that the Catch reports, and the save is cancelled, so the entry stays.
            p7 = MkParam("@StateCode", SqlDbType.Int, cboState.SelectedValue.ToString, ParameterDirection.Input)
            p8 = MkParam("@is_ledger", SqlDbType.Int, 0, ParameterDirection.Input)
            ' The creating user is taken from oLIB.update_by.
            p9 = MkParam("@create_user", SqlDbType.Int, oLIB.update_by.ToString(), ParameterDirection.Input)

            p10 = MkParam("@T1", SqlDbType.VarChar, txtContact.Text.Trim.ToString, ParameterDirection.Input)
            p11 = MkParam("@T2", SqlDbType.VarChar, txtAddress2.Text.Trim.ToString, ParameterDirection.Input)
            p12 = MkParam("@T3", SqlDbType.VarChar, txtCity.Text.Trim.ToString, ParameterDirection.Input)
            p13 = MkParam("@T4", SqlDbType.VarChar, txtRegNo.Text.Trim.ToString, ParameterDirection.Input)

            p14 = MkParam("@T5", SqlDbType.VarChar, txtPIN.Text.Trim.ToString, ParameterDirection.Input)
            ' T6 and T7 have no controls on this form, so they are sent as empty strings, and N1
            ' to N3 are sent as 0.
            p15 = MkParam("@T6", SqlDbType.VarChar, "", ParameterDirection.Input)
            p16 = MkParam("@T7", SqlDbType.VarChar, "", ParameterDirection.Input)
            p17 = MkParam("@T8", SqlDbType.VarChar, txtRemarks.Text.Trim.ToString, ParameterDirection.Input)
            p18 = MkParam("@N1", SqlDbType.Int, 0, ParameterDirection.Input)
            p19 = MkParam("@N2", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim p20 = MkParam("@N3", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim p21 = MkParam("@id1", SqlDbType.Int, Nothing, ParameterDirection.Input)

            ps.Add(p1)
            ps.Add(p2)
            ps.Add(p3)
            ps.Add(p4)
            ps.Add(p5)
            ps.Add(p6)
            ps.Add(p6a)
            ps.Add(p7)
            ps.Add(p8)
            ps.Add(p9)
            ps.Add(p10)
            ps.Add(p11)
            ps.Add(p12)
            ps.Add(p13)
            ps.Add(p14)
            ps.Add(p15)
            ps.Add(p16)
            ps.Add(p17)
            ps.Add(p18)
            ps.Add(p19)
            ps.Add(p20)
            ps.Add(p21)


            HisabSys.DataMaster.oSQL.Paramertic.RunStored("usp_AddCustomerVendor", HisabSys.eConnString.BussinessOrData, ps, -100)
            ' A False flag at index 0 shows the text at index 2 and cancels the save, so the form
            ' stays in add mode with the entry intact.
            If CType(ps(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(ps(2).Value.ToString)
                e.Cancel = True
            Else
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
            ' Any exception, including the missing state case, also cancels the save.
            e.Cancel = True
        End Try
    End Sub
    Private Sub oAEM1_BeforeEdit(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        If obs.Count > 0 Then
            ' Ids from 1 to 100 are refused. For example, hID 100 cancels the edit, while 101
            ' continues.
            If obs.Current("hID") <= 100 Then
                MessageBox.Show("This is an reserve account edit is not possible")

                e.Cancel = True
            End If
        Else
            MessageBox.Show("No account")
            e.Cancel = True
        End If


    End Sub

    Private Sub oAEM1_BeforeDel(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        If obs.Count > 0 Then
            ' Same reserved range as BeforeEdit. The journal count below still runs after this
            ' cancel, so both messages can appear for one record.
            If obs.Current("hID") <= 100 Then
                MessageBox.Show("This is an reserve account delete not possible")
                e.Cancel = True

            End If
            Dim n As Integer

            ' Counts journal rows whose DrAccID is this account; any count above zero cancels the
            ' delete.
            n = DataMaster.oSQL.Run.GetValue("SELECT COUNT(DrAccID) FROM journal WHERE DrAccID = " & CInt(obs.Current("hID")).ToString, HisabSys.eConnString.BussinessOrData)

            If n > 0 Then
                oLIB.Msg.Show("Transaction present account delete not possible", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Information)
                e.Cancel = True

            End If

        Else
            ' With no current record, the delete is cancelled before any query runs.
            MessageBox.Show("No account")
            e.Cancel = True
        End If


    End Sub


    Private Sub oAEM1_OnDel(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Dim tmp As String = ""

        tmp = vbCrLf & vbCrLf & "Name: " & txtNM.Text.ToString

        ' Font size and fill colour are set on the shared Msg before Show. Button2 makes No the
        ' default answer, so pressing Enter does not delete.
        HisabSys.oLIB.Msg.FontSize = 12
        HisabSys.oLIB.Msg.FillColor = System.Drawing.Color.FromArgb(214, 227, 250)
        If HisabSys.oLIB.Msg.Show("Want to delete this record ?" & tmp, "Member.", oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.StopIcon, oLIB.Msg.eMsgBtnDefault.Button2) = HisabSys.eYesNoANS.Yes Then

            ' Implicit conversion turns the hID text back into the Integer field.
            tmpID = obs.Current("hID").ToString


            ' Deletes from acclist only, matching hID as a numeric expression. A No answer instead
            ' cancels the delete through e.Cancel.
            Run.DeleteCommand("acclist", HisabSys.oLIB.GetExpr("hID", tmpID, HisabSys.eDataType.Numeric), HisabSys.eConnString.BussinessOrData)


        Else
            e.Cancel = True

        End If

    End Sub

    Private Sub oAEM1_OnEditSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave



        Try
            Dim ps As List(Of SqlClient.SqlParameter) = MkParam3Collection(100)

            Dim p1, p2, p3, P4, p5, p6, p7, p8, p9, p10, p11, p12, p13, p14, p15, p16, p17, p18, p19, p20, p21 As SqlClient.SqlParameter

            ' Unlike the add path, the edit path sends the current hID first so the procedure
            ' knows which account to update.
            p1 = MkParam("@hID", SqlDbType.Int, obs.Current("hID"), ParameterDirection.Input)
            p2 = MkParam("@nm", SqlDbType.VarChar, txtNM.Text.Trim.ToString, ParameterDirection.Input)
            p3 = MkParam("@underGroupID", SqlDbType.Int, 22, ParameterDirection.Input)
            p4 = MkParam("@PrimaryLavelID", SqlDbType.Int, 67, ParameterDirection.Input)


            p5 = MkParam("@accAlias", SqlDbType.NVarChar, txtProprietor.Text.Trim.ToString, ParameterDirection.Input)
            p6 = MkParam("@identifier", SqlDbType.NVarChar, TxtAddress.Text.Trim.ToString, ParameterDirection.Input)
            p7 = MkParam("@GSTN", SqlDbType.VarChar, txtGSTN.Text.Trim.ToString, ParameterDirection.Input)
            Dim p7a As Object
            If dtGSTNdt.IsEmpty Then
                p7a = MkParam("@GSTNDT", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                p7a = MkParam("@GSTNDT", SqlDbType.Date, dtGSTNdt.Value.ToLongDateString, ParameterDirection.Input)
            End If
            ' Like the add path, a combo with no state selected throws here, and the Catch cancels
            ' the save.
            p8 = MkParam("@StateCode", SqlDbType.Int, cboState.SelectedValue.ToString, ParameterDirection.Input)
            p20 = MkParam("@is_ledger", SqlDbType.Int, 0, ParameterDirection.Input)


            ' The editing user is sent as @edit_user in place of the add path's @create_user.
            p9 = MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString(), ParameterDirection.Input)

            p10 = MkParam("@T1", SqlDbType.VarChar, txtContact.Text.Trim.ToString, ParameterDirection.Input)
            p11 = MkParam("@T2", SqlDbType.VarChar, txtAddress2.Text.Trim.ToString, ParameterDirection.Input)
            p12 = MkParam("@T3", SqlDbType.VarChar, txtCity.Text.Trim.ToString, ParameterDirection.Input)
            p13 = MkParam("@T4", SqlDbType.VarChar, txtRegNo.Text.Trim.ToString, ParameterDirection.Input)

            p14 = MkParam("@T5", SqlDbType.VarChar, txtPIN.Text.Trim.ToString, ParameterDirection.Input)
            p15 = MkParam("@T6", SqlDbType.VarChar, "", ParameterDirection.Input)
            p16 = MkParam("@T7", SqlDbType.VarChar, "", ParameterDirection.Input)
            p17 = MkParam("@T8", SqlDbType.VarChar, txtRemarks.Text.Trim.ToString, ParameterDirection.Input)
            p18 = MkParam("@N1", SqlDbType.Int, 0, ParameterDirection.Input)
            p19 = MkParam("@N2", SqlDbType.Int, 0, ParameterDirection.Input)
            p21 = MkParam("@N3", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim p22 = MkParam("@id1", SqlDbType.Int, Nothing, ParameterDirection.Input)

            ps.Add(p1)
            ps.Add(p2)
            ps.Add(p3)
            ps.Add(p4)
            ps.Add(p5)
            ps.Add(p6)
            ps.Add(p7)
            ps.Add(p7a)
            ps.Add(p8)
            ps.Add(p20)
            ps.Add(p9)
            ps.Add(p10)
            ps.Add(p11)
            ps.Add(p12)
            ps.Add(p13)
            ps.Add(p14)
            ps.Add(p15)
            ps.Add(p16)
            ps.Add(p17)
            ps.Add(p18)
            ps.Add(p19)
            ps.Add(p21)
            ps.Add(p22)


            HisabSys.DataMaster.oSQL.Paramertic.RunStored("usp_UpdateCustomerVendor", HisabSys.eConnString.BussinessOrData, ps, -100)
            ' Same outcome check as OnAddSave: a False flag at index 0 shows the index 2 text and
            ' keeps the form in edit mode.
            If CType(ps(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(ps(2).Value.ToString)
                e.Cancel = True
            Else
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
            e.Cancel = True
        End Try

    End Sub

    ''' <summary>
    ''' Closing here also serves the Esc key, through the CancelButton set in Load.
    ''' </summary>
    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
End Class

End Namespace
