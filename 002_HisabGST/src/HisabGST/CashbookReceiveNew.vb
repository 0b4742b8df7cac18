' A cash and bank receipt voucher screen built on a journal table. Load filters RecNavigator1 to
' rows with dr_side 1 and entryScreen 'Receive' and shares the BindingSource obs with it. The DE
' handler fills the two account lists and binds each control to a journal column. oAEM1 then
' drives every action in pairs: a Before event checks the user's role, an empty list and the
' entered fields and can cancel, and an On event does the work. Adding and editing run
' usp_InsertJournal and usp_UpdateJournal. Deleting removes the journal row directly and then
' recomputes the bill-wise dues of the credited party.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.oLIB.Msg

Namespace HisabGST
''' <summary>
''' Receipt by cash / bank (entryScreen 'Receive'): the cash or bank account is debited, the party
''' credited. The twin of CashbookPaymentNew, on the same journal procedures.
''' </summary>
Public Class CashbookReceiveNew
    ''' <summary>
    ''' obs.Current is the selected journal row; edit and delete take its journalGUID from here.
    ''' </summary>
    Private obs As New BindingSource
    ''' <summary>
    ''' Used only after a delete, to recompute the bill-wise dues of the credited account.
    ''' </summary>
    Private ReadOnly oACC1 As New oAccounts
    ''' <summary>
    ''' When above zero, new vouchers preselect this party as the credit account.
    ''' </summary>
    Private _myCustomerID As Integer = 0

    ''' <summary>
    ''' Read only by OnAddEdit in add mode; zero or a negative value leaves the credit account
    ''' unselected.
    ''' </summary>
    Public Property myCustomerID() As Integer
        Get
            Return Me._myCustomerID
        End Get
        Set(ByVal value As Integer)
            Me._myCustomerID = value
        End Set
    End Property

    Private Sub CashbookReceiveNew_DE() Handles Me.DE
        Try
            ' The amount box takes its decimal places from the amount option.
            txtDrAmt.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
            With cboDrAc
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' The debit list uses IN and the credit list NOT IN over the same primary level
                ' IDs, so each account appears in exactly one of the two lists. SelectedIndex -1
                ' leaves both lists empty until a record is shown.
                .DataSource = oSQL.openQuery("select nm,hID from AccountsList WHERE PrimaryLavelID IN (27,17,28) ORDER BY nm")
                .SelectedIndex = -1
            End With
            With cboCrAc
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = oSQL.openQuery("select nm,hID from AccountsList WHERE PrimaryLavelID NOT IN (27,17,28) ORDER BY nm")
                .SelectedIndex = -1
            End With
            dtJournalDt.SetBind(obs, "journal_dt")
            txtVouNum.SetBind(obs, "voucher_id")
            ' The account lists bind SelectedValue, so the hID, not the shown name, is written to
            ' DrAccID and CrAccID.
            cboDrAc.SetBind(obs, "DrAccID", "SelectedValue")
            txtDrAmt.SetBind(obs, "dr_amt")
            cboCrAc.SetBind(obs, "CrAccID", "SelectedValue")
            txtNarration.SetBind(obs, "journal_remarks")
            ' The navigator is refreshed only after every binding is in place, so the first record
            ' fills all the fields.
            RecNavigator1.DeRefresh()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub CashbookReceiveNew_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            Me.CancelButton = btnExit
            With oAEM1
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
            End With
            With RecNavigator1
                .SetConnString()
                ' This filter matches the dr_side and entryScreen values that OnAddSave writes, so
                ' new receipts show up here and other journal entries stay hidden.
                .TableParent.Filter = "dr_side=1 and entryScreen='Receive'"
                .SetPARENT(obs, "journal", "hID")
            End With
            ' These shared toolbar controls have no use on this screen and are hidden.
            For Each c As Control In New Control() {btnFind, btnPrint, btnLedger, btnAccountList, btnFilter, btnBillWise, CButton1, DataGridView1}
                c.Visible = False
            Next
            lblDrAccAmt.Text = ""
            lblCrAccAmt.Text = ""
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeAdd(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.BeforeAdd
        If LocalUsrRole.AddAcReceive = False Then
            MessageBox.Show("You are not authorised to add record in cashbook")
            e.Cancel = True
        End If
    End Sub

    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.addmode = True Then
                ' The default date is clamped into the company's year. A default date before the
                ' opening date becomes the opening date, and one after the closing date becomes
                ' the closing date.
                If SystemData.Master.Default_dt >= BusinessData.Options.Company.OpeningDt And SystemData.Master.Default_dt <= BusinessData.Options.Company.ClosingDt Then
                    dtJournalDt.Value = SystemData.Master.Default_dt
                ElseIf SystemData.Master.Default_dt < BusinessData.Options.Company.OpeningDt Then
                    dtJournalDt.Value = BusinessData.Options.Company.OpeningDt
                ElseIf SystemData.Master.Default_dt > BusinessData.Options.Company.ClosingDt Then
                    dtJournalDt.Value = BusinessData.Options.Company.ClosingDt
                End If
                ' Both accounts are cleared first, so a new voucher never inherits the previous
                ' record's accounts; then the preset party, if any, is selected as the credit
                ' account.
                cboCrAc.SelectedIndex = -1
                cboDrAc.SelectedIndex = -1
                If _myCustomerID > 0 Then
                    cboCrAc.SelectedValue = _myCustomerID
                End If
                Me.Refresh()
            End If
            ' The voucher number is never typed in, in add or edit mode.
            txtVouNum.Enabled = False
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim bSetEntry As Boolean = False
            ' The checks run in order and stop at the first failure, which shows a message and
            ' moves focus to the field. e.Cancel is the opposite of bSetEntry, so the save goes
            ' ahead only when every check passes.
            If oLIB.isNullDate(dtJournalDt.Value) Then
                oLIB.Msg.Show("Date Blank", Me.Text, eMsgBtns.OK, eMsgIcon.Exclamation)
                dtJournalDt.Focus()
            ElseIf (dtJournalDt.Value < BusinessData.Options.Company.OpeningDt) Or (dtJournalDt.Value > BusinessData.Options.Company.ClosingDt) Then
                oLIB.Msg.Show("Date beyond date", Me.Text, eMsgBtns.OK, eMsgIcon.Exclamation)
                dtJournalDt.Focus()
            ElseIf cboDrAc.SelectedIndex = -1 Then
                oLIB.Msg.Show("Dr A/C Blank", Me.Text, eMsgBtns.OK, eMsgIcon.Exclamation)
                cboDrAc.Focus()
            ElseIf cboCrAc.SelectedIndex = -1 Then
                oLIB.Msg.Show("Cr A/C Blank", Me.Text, eMsgBtns.OK, eMsgIcon.Exclamation)
                cboCrAc.Focus()
            ElseIf txtDrAmt.Value = 0 Then
                oLIB.Msg.Show("Amount Blank", Me.Text, eMsgBtns.OK, eMsgIcon.Exclamation)
                txtDrAmt.Focus()
            Else
                bSetEntry = True
            End If
            e.Cancel = Not bSetEntry
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnAddSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            ' Items 0 and 2 of this list are read after the call as a status flag and a message,
            ' so the inputs are appended after them.
            Dim newparamcol As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            ' The date is sent as a long date string, not as a date type.
            newparamcol.Add(oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input))
            newparamcol.Add(oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input))
            newparamcol.Add(oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, cboDrAc.SelectedValue.ToString, ParameterDirection.Input))
            newparamcol.Add(oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue.ToString, ParameterDirection.Input))
            newparamcol.Add(oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Value.ToString, ParameterDirection.Input))
            ' dr_side 1 with entryScreen 'Receive' marks the row as a receipt whose debit is the
            ' cash or bank account.
            newparamcol.Add(oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input))
            newparamcol.Add(oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "Receive", ParameterDirection.Input))
            newparamcol.Add(oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input))
            newparamcol.Add(oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "Receive", ParameterDirection.Input))
            oSQL.Paramertic.RunStored("usp_InsertJournal", newparamcol)
            ' On a false status, item 2's value is shown as the message.
            If CType(newparamcol(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(newparamcol(2).Value.ToString)
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The role is checked before the record count, so an unauthorised user sees the permission
    ''' message even when the list is empty.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.BeforeEdit
        If LocalUsrRole.EditAcReceive = False Then
            MessageBox.Show("You are not authorised to edit cashbook")
            e.Cancel = True
        ElseIf obs.Count = 0 Then
            MessageBox.Show("No record")
            e.Cancel = True
        End If
    End Sub

    Private Sub oAEM1_OnEditSave(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            Dim newparamcol As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            ' The row to update is found by the current record's journalGUID; the entry screen and
            ' type are not sent, so they stay as first saved.
            newparamcol.Add(oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.VarChar, obs.Current("journalGUID").ToString, ParameterDirection.Input))
            newparamcol.Add(oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, cboDrAc.SelectedValue.ToString, ParameterDirection.Input))
            newparamcol.Add(oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue.ToString, ParameterDirection.Input))
            newparamcol.Add(oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Value.ToString, ParameterDirection.Input))
            newparamcol.Add(oSQL.Paramertic.MkParam("@dr_side", SqlDbType.TinyInt, 1, ParameterDirection.Input))
            newparamcol.Add(oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input))
            newparamcol.Add(oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input))
            newparamcol.Add(oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input))
            oSQL.Paramertic.RunStored("usp_UpdateJournal", newparamcol)
            If CType(newparamcol(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(newparamcol(2).Value.ToString)
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeDel(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.BeforeDel
        If LocalUsrRole.DeleteAcReceive = False Then
            MessageBox.Show("You are not authorised to delete cashbook entry")
            e.Cancel = True
        ElseIf obs.Count = 0 Then
            MessageBox.Show("No record")
            e.Cancel = True
        End If
    End Sub

    Private Sub oAEM1_OnDel(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.OnDel
        Try
            oLIB.Msg.FontSize = 12
            ' Answering No cancels the delete; either way, focus then returns to Add.
            If oLIB.Msg.Show("Want to delete this transsaction?", 2, eMsgBtns.YesNo, eMsgIcon.QUESTION) = eYesNoANS.YES Then
                ' The credited party is read before the delete so its bill-wise dues can be
                ' recomputed without the deleted receipt.
                Dim lnIDINV As Integer = CInt(cboCrAc.SelectedValue)
                ' The journal row is deleted directly by its journalGUID, not through a stored
                ' procedure.
                oSQL.Run.DeleteCommand("journal", oLIB.GetExpr("journalGUID", obs.Current("journalGUID").ToString))
                oACC1.MakeBillWiseDue(lnIDINV)
            Else
                e.Cancel = True
            End If
            btnAdd.Select()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
End Class
End Namespace
