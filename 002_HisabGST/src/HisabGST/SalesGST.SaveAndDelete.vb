' Handles the add-save, pre-edit, edit-save and delete events raised by oAEM1 for a sales entry,
' plus closing the form. A new sale is written in one call to usp_AddPurchaseSale, with its
' parameters taken from the form controls. An edit is allowed only after role and record-age
' checks, and a delete only after the user confirms it. Both stored-procedure calls build their
' list with MkParam3Collection and then read entry 0 as a SqlBoolean success flag and entry 2 as
' the message. The current row of obs supplies journalGUID for the age lookup and the delete, and
' hID for moving back to the record after an edit.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.oLIB.Msg
Imports HisabSys.oLIB.Strings
Imports HisabSys.AEM

Namespace HisabGST
Partial Public Class SalesGST
    Inherits HisabSys.oFormBase


    Private Sub oAEM1_OnAddSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave

        Try


            ' With no route chosen, the route is forced to 77, so @ID1 below always receives a
            ' value; a chosen route passes through unchanged.
            If cboRoute.SelectedIndex = -1 Then
                cboRoute.SelectedValue = 77
            End If
            Dim myParam As List(Of SqlClient.SqlParameter)
            ' The inputs are appended after whatever this call returns, and entries 0 and 2 are
            ' read back after the procedure runs, so those two positions must come from this
            ' returned list and not from the inputs added below.
            myParam = oSQL.Paramertic.MkParam3Collection(100)

            ' The date goes as NVarChar text formatted by ToLongDateString, so the procedure
            ' receives a string in the current culture's long-date format rather than a date
            ' value.
            Dim ComParam1 = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim ComParam2 = oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.NVarChar, txtVouNum.Text, ParameterDirection.Input)
            ' "Sales" here and in @entryScreen matches the EntryType='Sales' filter that
            ' BeforeEdit uses to find the record again.
            Dim ComParam3 = oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "Sales", ParameterDirection.Input)

            Dim ComParam4 = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.NVarChar, txtNarration.Text.ToString, ParameterDirection.Input)

            '---- Debit entry
            Dim Debit_AccID = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 29, ParameterDirection.Input)

            '---- Credit entry 
            Dim ComParam17 = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue.ToString, ParameterDirection.Input)

            ' The debit side always posts to account 29, set just above; the credit account comes
            ' from cboCrAc. A Nothing selection there makes ToString throw, which sends control to
            ' the Catch block.
            Dim Debit_Amt = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Text, ParameterDirection.Input)
            Dim Debit_Side = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim EntryScreen = oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "Sales", ParameterDirection.Input)
            Dim isprinted = oSQL.Paramertic.MkParam("@isprinted", SqlDbType.Bit, 0, ParameterDirection.Input)

            '--- Add -- Less 
            Dim ComParam5 = oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.NVarChar, txtAddDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim ComParam6 = oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.NVarChar, txtLessDescription.Text.ToString.Trim, ParameterDirection.Input)
            ' The user id is passed as text for an Int parameter, as several decimal amounts below
            ' are.
            Dim ComParam7 = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, update_by.ToString, ParameterDirection.Input)
            Dim ComParam8 = oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, txtAddAmt.Value.ToString, ParameterDirection.Input)
            Dim ComParam9 = oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, txtLessAmt.Value.ToString, ParameterDirection.Input)

            Dim ComParam10 = oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, txtRoundOffAmt.Value.ToString, ParameterDirection.Input)

            ' Tax amount is sent as 0 on this path.
            Dim ComParam11 = oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, 0, ParameterDirection.Input)

            ' The route id, the party name and the address travel in the generic @ID1, @T1 and
            ' @T11 slots.
            Dim ComParam12 = oSQL.Paramertic.MkParam("@ID1", SqlDbType.Int, cboRoute.SelectedValue, ParameterDirection.Input)
            Dim ComParam13 = oSQL.Paramertic.MkParam("@T1", SqlDbType.NVarChar, txtName.Text, ParameterDirection.Input)

            Dim ComParam14 = oSQL.Paramertic.MkParam("@T11", SqlDbType.NVarChar, txtAddress.Text, ParameterDirection.Input)
            Dim ComParam15 = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)

            '' Adjustment Details
            Dim ComParam20 = oSQL.Paramertic.MkParam("@AdjDescription", SqlDbType.NVarChar, txtAdjustment.Text, ParameterDirection.Input)
            Dim ComParam21 = oSQL.Paramertic.MkParam("@AdjAmt", SqlDbType.Decimal, txtAdjAmt.Text, ParameterDirection.Input)
            ' lsCrNoteGUID links an adjusting credit note; it is cleared after the call.
            Dim ComParam22 = oSQL.Paramertic.MkParam("@AdjReferance", SqlDbType.NVarChar, lsCrNoteGUID, ParameterDirection.Input) ''Credit Note

            '' sale Cess
            Dim ComParam24 = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCess.Value.ToString, ParameterDirection.Input)

            ' The unused generic slots are still sent, as empty text, Nothing or 0.
            Dim ComParam25 = oSQL.Paramertic.MkParam("@T2", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim ComParam26 = oSQL.Paramertic.MkParam("@T3", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim ComParam28 = oSQL.Paramertic.MkParam("@D2", SqlDbType.NVarChar, Nothing, ParameterDirection.Input)
            Dim ComParam29 = oSQL.Paramertic.MkParam("@N2", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim ComParam31 = oSQL.Paramertic.MkParam("@ID2", SqlDbType.Int, 0, ParameterDirection.Input)

            '' Add Tcs Amount
            Dim ComParam32 = oSQL.Paramertic.MkParam("@TCSamount", SqlDbType.Decimal, txttcs.Value.ToString, ParameterDirection.Input)
            ''Cost Centre
            Dim ComParam33 = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)
            ' Cost centre rule: with nothing selected, the 0 set above is kept; a value below 1
            ' also becomes 0; any other value is passed. For example, 3 gives @ID3 = 3 and -1
            ' gives 0.
            If cboCostCentre.SelectedValue Is Nothing Then
            ElseIf cboCostCentre.SelectedValue < 1 Then
                ComParam33 = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)
            Else
                ComParam33 = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, cboCostCentre.SelectedValue, ParameterDirection.Input)
            End If
            '--- Add Additional Cess
            Dim ComParam34 = oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCess.Value.ToString, ParameterDirection.Input)
            myParam.Add(ComParam1)
            myParam.Add(ComParam2)
            myParam.Add(ComParam3)
            myParam.Add(ComParam4)
            myParam.Add(Debit_AccID) '(4) 
            myParam.Add(ComParam17)
            myParam.Add(Debit_Amt)
            myParam.Add(Debit_Side)
            myParam.Add(EntryScreen)
            myParam.Add(isprinted)

            myParam.Add(ComParam5)
            myParam.Add(ComParam6)
            myParam.Add(ComParam7)
            myParam.Add(ComParam8)
            myParam.Add(ComParam9)
            myParam.Add(ComParam10)
            myParam.Add(ComParam11)
            myParam.Add(ComParam12)
            myParam.Add(ComParam13)
            myParam.Add(ComParam14)
            myParam.Add(ComParam15)
            myParam.Add(ComParam20)
            myParam.Add(ComParam21)
            myParam.Add(ComParam22)
            myParam.Add(ComParam24)
            myParam.Add(ComParam25)
            myParam.Add(ComParam26)
            myParam.Add(ComParam28)
            myParam.Add(ComParam29)
            myParam.Add(ComParam31)
            myParam.Add(ComParam32) ' Add Tcs Amount
            myParam.Add(ComParam33)
            myParam.Add(ComParam34) '' Add Additional Cess

            ' One stored-procedure call saves the whole entry, using the business-data connection.
            oSQL.Paramertic.RunStored("usp_AddPurchaseSale", eConnString.BussinessOrData, myParam, -100)
            ' A False flag shows the procedure's own text from entry 2; success needs no further
            ' step here.
            If CType(myParam(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(myParam(2).Value.ToString)
            Else
            End If
            ' Both references are reset after every completed call, whether the flag reported
            ' success or not; only an exception skips the reset.
            strJournalGUID = ""

            lsCrNoteGUID = ""
            ' Focus moves to btnOpenDetails once the header is saved.
            btnOpenDetails.Select()
            Exit Sub
        Catch ex As Exception

            ' Any exception from building parameters or running the procedure is shown here and
            ' the save handler ends.
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub oAEM1_BeforeEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        ' The creation time of the current journal row, looked up by its GUID among Sales entries,
        ' is the basis for the age limit below.
        lastCreateTime = oSQL.Run.GetValue("SELECT createTime FROM journal WHERE EntryType='Sales' and journalGUID=" & ToSave(obs.Current("journalGUID").ToString), eConnString.BussinessOrData)
        Dim DateDiff, TimeDiff As Integer
        ' Worked example: a record created two days ago gives DateDiff = 2, which exceeds 1 and
        ' cancels the edit when EditSalesDtBound is set.
        DateDiff = DateAndTime.DateDiff(DateInterval.Day, lastCreateTime, DateAndTime.Now())
        TimeDiff = DateAndTime.DateDiff(DateInterval.Minute, lastCreateTime, DateAndTime.Now())

        ' The age check runs before the general EditSales permission, so a user limited by date
        ' sees the day message first.
        If LocalUsrRole.EditSalesDtBound And DateDiff > 1 Then

            MessageBox.Show("You are not authorised to edit sales more than one day")
            ' Setting Cancel stops oAEM1 from entering edit mode.
            e.Cancel = True
            Exit Sub
        End If
        If LocalUsrRole.EditSales = False Then

            MessageBox.Show("You are not authorised to edit sales")
            e.Cancel = True
            Exit Sub
        End If

        Try
            ' An empty obs also cancels the edit.
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
                Exit Sub
            End If

        Catch ex As Exception

            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub oAEM1_OnEditSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        ' EditSales performs the update; the navigator then returns to the edited row by its hID.
        EditSales()
        With RecNavigator1
            .GotoID(obs.Current("hID"))
        End With
        Exit Sub
    End Sub


    Private Sub btnExit_Click(sender As Object, e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub oAEM1_OnDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim str As String
            str = "Want to delete this transsaction"
            ' Font size and fill colour are set on oLIB.Msg itself before Show, so they apply to
            ' this prompt.
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Drawing.Color.FromArgb(214, 227, 250)
            ' Only a Yes answer deletes; any other answer leaves the record untouched.
            If oLIB.Msg.Show(str & "?", 2, eMsgBtns.OkCancel, eMsgIcon.Question) = eYesNoANS.Yes Then
                Dim myParam As List(Of SqlClient.SqlParameter)
                myParam = oSQL.Paramertic.MkParam3Collection(100)
                Dim pr_user = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, update_by.ToString, ParameterDirection.Input)
                ' The delete targets the current row's journalGUID and records update_by as the
                ' editing user.
                Dim pr_GUID = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, obs.Current("journalGUID").ToString, ParameterDirection.Input)
                myParam.Add(pr_user)
                myParam.Add(pr_GUID)
                oSQL.Paramertic.RunStored("usp_DeleteJournal", eConnString.BussinessOrData, myParam, -100)
                ' The same flag-and-message check as in the add path reports a refused delete.
                If CType(myParam(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                    MessageBox.Show(myParam(2).Value.ToString)
                Else
                End If
            End If
            Exit Sub
        Catch ex As Exception

            ' Errors from the prompt or from the procedure call are shown instead of propagating
            ' to oAEM1.
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
