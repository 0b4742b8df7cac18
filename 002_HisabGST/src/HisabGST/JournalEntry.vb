' A Windows form for entering, editing, deleting, browsing and printing journal vouchers, each
' with one debit account, one credit account and one amount. RecNavigator1 loads journal rows into
' the binding source obs, and the date, voucher number, account combos, amount and narration are
' all bound to it. oAEM1 raises the add, edit, save and delete events: they check user roles and
' inputs, then call usp_InsertJournal, usp_UpdateJournal or a delete on the journal table. After a
' save, a delete or a navigation (once the form has been shown), showBal refreshes both accounts'
' net balance labels and identifier boxes.
Imports HisabSys
Imports HisabSys.oLIB
Imports HisabSys.AEM
Imports HisabSys.DataMaster
Imports HisabSys.SystemData
Imports HisabSys.BusinessData
Imports HisabGST.HisabError
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.ComponentModel
Imports HisabSys.ZENVAREX.Dialogs

Namespace HisabGST
Public Class JournalEntry
    Inherits oFormBase
    ''' <summary>
    ''' Holds the journal list. Every field control binds to it, and the save, delete, print and
    ''' balance code reads journalGUID, hID, DrAccID and CrAccID from its Current row.
    ''' </summary>
    Private obs As New BindingSource
    Private ReadOnly obsJournalAdjust As New BindingSource
    ''' <summary>
    ''' obsAccList holds the accList row of the credit account and feeds txtIdentifier. obsAccList1
    ''' holds the debit account's row and feeds txtIdentifier1.
    ''' </summary>
    Private obsAccList As New BindingSource
    Private obsAccList1 As New BindingSource
    ''' <summary>
    ''' These are the last net balances fetched for the debit and credit accounts. They are kept
    ''' between calls so showBal and the Validated handlers can format them: a positive value shows
    ''' as Dr., a negative one as Cr., and zero as blank.
    ''' </summary>
    Dim lnDrAccAmt As Decimal = 0D
    Dim lnCrAccAmt As Decimal = 0D
    ''' <summary>
    ''' Becomes 1 in the Shown handler. Until then AfterNavigation skips showBal, so records loaded
    ''' during form start-up do not trigger balance queries.
    ''' </summary>
    Private IsShown As Integer = 0
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Fills both account combos with no selection. It gives the identifier sources a column schema
    ''' with no rows, so the textboxes can bind before any account is picked. It then binds the
    ''' voucher fields to obs and refreshes the navigator.
    ''' </summary>
    Private Sub JournalEntry_DE() Handles MyBase.DE
        Try
            With cboDrAc
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' Each combo gets its own query result. Two combos bound to one table would share
                ' a currency position, so choosing an account in one would move the other.
                .DataSource = oSQL.openQuery("select nm,hID from AccountsList ORDER BY nm", -100)
                .SelectedIndex = -1
            End With

            With cboCrAc
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = oSQL.openQuery("select nm,hID from AccountsList ORDER BY nm", -100)
                .SelectedIndex = -1
            End With
            ' WHERE 1=0 returns the hID and identifier columns with no rows, which is enough for
            ' txtIdentifier to bind.
            obsAccList.DataSource = oSQL.openQuery("SELECT hID,identifier FROM acclist WHERE 1=0", -100)
            obsAccList1.DataSource = oSQL.openQuery("SELECT hID,identifier FROM acclist WHERE 1=0", -100)
            dtJournalDt.SetBind(obs, "journal_dt", False)
            txtVouNum.SetBind(obs, "voucher_id", False)
            ' The account is bound through SelectedValue, so the combo shows the entry whose hID
            ' equals the record's DrAccID.
            cboDrAc.SetBind(obs, "DrAccID", "SelectedValue", False)
            txtDrAmt.SetBind(obs, "dr_amt", False)
            cboCrAc.SetBind(obs, "CrAccID", "SelectedValue", False)
            txtNarration.SetBind(obs, "journal_remarks", False)
            txtIdentifier.SetBind(obsAccList, "identifier", False)
            txtIdentifier1.SetBind(obsAccList1, "identifier", False)
            RecNavigator1.DeRefresh()

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets Esc to close the form and configures oAEM1's buttons. It checks the Dr radio by default
    ''' and points the navigator at the journal table keyed by hID.
    ''' </summary>
    Private Sub JournalEntry_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.CancelButton = btnExit
            With oAEM1
                .setTagInvert(btnFind)
                .setTagInvert(btnPrint)
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True

            End With
            RadioButtonDr.Checked = True
            With RecNavigator1
                .SetConnString()
                ' Only dr_side=1 rows are listed, and records from the Receive, Payment and Contra
                ' screens appear alongside Journal ones. btnFind and btnFilter reuse or rebuild
                ' this same filter string.
                .TableParent.Filter = "dr_side=1 and (entryScreen='Journal' or entryScreen='Receive' or entryScreen='Payment' or entryScreen='Contra')"
                .SetPARENT(obs, "journal", "hID")
            End With

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The voucher number and both identifier boxes stay read-only in every mode the AEM component
    ''' switches to.
    ''' </summary>
    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        txtVouNum.Enabled = False
        txtIdentifier.Enabled = False
        txtIdentifier1.Enabled = False
    End Sub

    ''' <summary>
    ''' In add mode the default date is clamped into the company's opening-to-closing range. For
    ''' example, a default date one week before the opening date becomes the opening date, and one
    ''' after the closing date becomes the closing date.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.addmode = True Then
                If SystemData.Master.Default_dt >= BusinessData.Options.Company.OpeningDt And SystemData.Master.Default_dt <= BusinessData.Options.Company.ClosingDt Then
                    dtJournalDt.Value = SystemData.Master.Default_dt
                ElseIf SystemData.Master.Default_dt < BusinessData.Options.Company.OpeningDt Then
                    dtJournalDt.Value = BusinessData.Options.Company.OpeningDt
                ElseIf SystemData.Master.Default_dt > BusinessData.Options.Company.ClosingDt Then
                    dtJournalDt.Value = BusinessData.Options.Company.ClosingDt
                End If
                ' Both accounts are cleared, so the user must pick them for each new voucher.
                cboDrAc.SelectedIndex = -1
                cboCrAc.SelectedIndex = -1
                Me.Refresh()

            End If
            ' This runs for edits too, so an existing voucher number cannot be changed.
            txtVouNum.Enabled = False


        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in order, and only the first failure is reported: its message is shown, focus
    ''' goes to that control, and the save is cancelled through e.Cancel.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim lb As Boolean = False
            If isNullDate(dtJournalDt.Value) Then
                oLIB.Msg.Show("Date Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Information)
                lb = False
                dtJournalDt.Focus()
            ElseIf dtJournalDt.Value < BusinessData.Options.Company.OpeningDt Or dtJournalDt.Value > BusinessData.Options.Company.ClosingDt Then
                oLIB.Msg.Show("Date beyond date", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Information)
                lb = False
                dtJournalDt.Focus()
            ElseIf cboDrAc.SelectedIndex = -1 Then
                oLIB.Msg.Show("Dr A/C Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Information)
                lb = False
                cboDrAc.Focus()
            ElseIf cboCrAc.SelectedIndex = -1 Then
                oLIB.Msg.Show("Cr A/C Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Information)
                lb = False
                cboCrAc.Focus()
            ElseIf txtDrAmt.Value = 0 Then
                oLIB.Msg.Show("Amount Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Information)
                lb = False
                txtDrAmt.Focus()
            Else
                lb = True
            End If
            e.Cancel = Not lb
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a new voucher. dr_side is fixed at 1 and both entryScreen and EntryType are
    ''' "Journal", so the new row matches the navigator's default filter.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            ' After the call, Params(0) is read as a SqlBoolean success flag and Params(2) as a
            ' message. This relies on the entries MkParam3Collection places ahead of the inputs
            ' added below.
            Dim Params As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            ' The date is sent as a long-date string in an NVarChar parameter, not as a date
            ' value.
            Dim pJoDate As SqlParameter = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim JoRemark As SqlParameter = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)
            Dim pdrAcc As SqlParameter = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, cboDrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim pcrAcc As SqlParameter = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim pdrAmt As SqlParameter = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Value.ToString, ParameterDirection.Input)
            Dim pdrSide As SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            Dim pscreen As SqlParameter = oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "Journal", ParameterDirection.Input)
            Dim Cusr As SqlParameter = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, update_by.ToString, ParameterDirection.Input)
            Dim pEType As SqlParameter = oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "Journal", ParameterDirection.Input)
            Params.Add(pJoDate)
            Params.Add(JoRemark)
            Params.Add(pdrAcc)
            Params.Add(pcrAcc)
            Params.Add(pdrAmt)
            Params.Add(pdrSide)
            Params.Add(pscreen)
            Params.Add(Cusr)
            Params.Add(pEType)
            oSQL.Paramertic.RunStored("usp_InsertJournal", eConnString.BussinessOrData, Params, -100)
            ' On a false flag, the procedure's message is shown and the save is cancelled, so the
            ' form stays in add mode.
            If CType(Params(0).SqlValue, SqlBoolean) = SqlBoolean.False Then
                MessageBox.Show(Params(2).Value.ToString)
                e.Cancel = True
            Else

            End If
            ' Balances are refreshed whether or not the insert succeeded.
            showBal()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The role check runs first and stops the edit with no further checks. An empty list is also
    ''' refused, since there is no current row to edit.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        If LocalUsrRole.EditJournal = False Then
            MessageBox.Show("You are not authorised to edit journal")
            e.Cancel = True
            Exit Sub
        End If
        Try
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            End If


        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates the current voucher, identified by its journalGUID rather than hID. It sends the
    ''' same account, amount, date and narration fields as the insert but no entryScreen.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            Dim Params As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            Dim pguid As SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.VarChar, obs.Current("journalGUID").ToString, ParameterDirection.Input)
            Dim pdrAcc As SqlParameter = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, cboDrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim pcrAcc As SqlParameter = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim pdrAmt As SqlParameter = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Value.ToString, ParameterDirection.Input)
            Dim pdrSide As SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.TinyInt, 1, ParameterDirection.Input)
            Dim Cusr As SqlParameter = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, update_by.ToString, ParameterDirection.Input)
            Dim pJoDate As SqlParameter = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim JoRemark As SqlParameter = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)
            Params.Add(pguid)
            Params.Add(pdrAcc)
            Params.Add(pcrAcc)
            Params.Add(pdrAmt)
            Params.Add(pdrSide)
            Params.Add(Cusr)
            Params.Add(pJoDate)
            Params.Add(JoRemark)
            oSQL.Paramertic.RunStored("usp_UpdateJournal", eConnString.BussinessOrData, Params, -100)
            ' The same success-flag and message positions as in OnAddSave apply. Here balances are
            ' refreshed only when the update succeeded.
            If CType(Params(0).SqlValue, SqlBoolean) = SqlBoolean.False Then
                MessageBox.Show(Params(2).Value.ToString)
                e.Cancel = True
            Else

                showBal()
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Refuses deletion without the DeleteJournal role, or when there is no current record.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        If LocalUsrRole.DeleteJournal = False Then
            MessageBox.Show("You are not authorised to delete journal entry")
            e.Cancel = True
            Exit Sub
        End If
        Try
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
                Exit Sub
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation. On Yes it deletes from the journal table using a filter built on the
    ''' current row's journalGUID; on No it cancels the delete mode.
    ''' </summary>
    Private Sub oAEM1_OnDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel

        Try
            Dim pTitel As String = "Want to delete this transsaction"
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            If oLIB.Msg.Show(pTitel & "?",
                             DialogResult.Cancel,
                             oLIB.Msg.eMsgBtns.YesNo,
                             oLIB.Msg.eMsgIcon.Question) = eYesNoANS.Yes Then

                Dim pTable1 As String
                ' GetExpr builds the filter expression for a string-typed value of journalGUID.
                Dim pFilter1 As String = oLIB.GetExpr("journalGUID", obs.Current("journalGUID").ToString, eDataType.Strings)
                pTable1 = "journal"

                oSQL.Run.DeleteCommand(pTable1, pFilter1, eConnString.BussinessOrData)
            Else
                e.Cancel = True
            End If
            ' Balances are refreshed after either answer.
            showBal()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Requires the PrintJournal role and a current record, then opens a preview of
    ''' JournalVoucher.rpt.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        If LocalUsrRole.PrintJournal = False Then
            MessageBox.Show("You are not authorised to print voucher")
            Exit Sub
        End If
        Try
            If obs.Count > 0 Then
                Dim lcList As New ArrayList
                Dim DrTot As Decimal = 0
                Dim Crtot As Decimal = 0
                Dim crAtt As sCrystalAttribs
                crAtt.SetDefault()
                crAtt.WinTitle = "Journal Voucher"
                crAtt.DisplayGroupTree = False
                crAtt.ShowGroupTreeButton = False
                ' The record selection formula limits the report to the AccountsLedger row whose
                ' hID is the current record's hID.
                HisabSAP.Reports.Preview("JournalVoucher.rpt", crAtt, "{AccountsLedger.hID} = " & obs.Current("hID").ToString, lcList, Nothing)
            Else
                MessageBox.Show("No record")
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the balance labels in step with the record the navigator moves to, once the form has
    ''' been shown.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(e As CancelEventArgs) Handles RecNavigator1.AfterNavigation

        If IsShown = 1 Then
            showBal()
        End If

    End Sub

    ''' <summary>
    ''' When records exist, it reloads the identifier sources from the current row: CrAccID feeds
    ''' obsAccList and DrAccID feeds obsAccList1. It fetches both balances from Accbal using the
    ''' combos' bound values. With an empty list, the labels are rebuilt from the previously stored
    ''' balances.
    ''' </summary>
    Private Sub showBal()
        Try

            If obs.Count > 0 Then
                obsAccList.DataSource = oSQL.openQuery("SELECT hID,identifier FROM accList WHERE hID = " & CInt(obs.Current("CrAccID")), -100)
                obsAccList1.DataSource = oSQL.openQuery("SELECT hID,identifier FROM accList WHERE hID = " & CInt(obs.Current("DrAccID")), -100)
                ' The combos' SelectedValue reflects the current record through the DrAccID and
                ' CrAccID bindings.
                lnDrAccAmt = oSQL.Run.GetValue("SELECT NetBalance FROM Accbal WHERE accID = " & CInt(cboDrAc.SelectedValue))
                lnCrAccAmt = oSQL.Run.GetValue("SELECT NetBalance FROM Accbal WHERE accID = " & CInt(cboCrAc.SelectedValue))
            End If
            ' Worked case: a NetBalance of -1250.5 gives "1,250.50  Cr." under a culture that uses
            ' a comma group separator, and 300 gives "300.00  Dr.".
            If lnDrAccAmt > 0 Then
                lblDrAccAmt.Text = Math.Abs(lnDrAccAmt).ToString("n2") + "  Dr."
            ElseIf lnDrAccAmt < 0 Then
                lblDrAccAmt.Text = Math.Abs(lnDrAccAmt).ToString("n2") + "  Cr."
            Else
                lblDrAccAmt.Text = ""
            End If
            If lnCrAccAmt > 0 Then
                lblCrAccAmt.Text = Math.Abs(lnCrAccAmt).ToString("n2") + "  Dr."
            ElseIf lnCrAccAmt < 0 Then
                lblCrAccAmt.Text = Math.Abs(lnCrAccAmt).ToString("n2") + "  Cr."
            Else
                lblCrAccAmt.Text = ""
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the user leaves the debit combo. With no selection it clears the label and
    ''' identifier. Otherwise it fetches that account's balance and identifier so the user sees them
    ''' before saving.
    ''' </summary>
    Private Sub cboDrAc_Validated(sender As Object, e As EventArgs) Handles cboDrAc.Validated
        Try
            If cboDrAc.SelectedIndex = -1 Then
                lblDrAccAmt.Text = ""
                txtIdentifier1.Text = ""
            Else
                lnDrAccAmt = oSQL.Run.GetValue("SELECT NetBalance FROM Accbal WHERE accID = " & CInt(cboDrAc.SelectedValue))
                obsAccList1.DataSource = oSQL.openQuery("SELECT hID,identifier FROM accList WHERE hID = " & CInt(cboDrAc.SelectedValue), -100)
                ' The identifier is written directly as well as through the binding, so the box
                ' updates even while obs is in add or edit mode.
                txtIdentifier1.Text = obsAccList1.Current("identifier").ToString
            End If
            If lnDrAccAmt > 0 Then
                lblDrAccAmt.Text = Math.Abs(lnDrAccAmt).ToString("n2") + "  Dr."
            ElseIf lnDrAccAmt < 0 Then
                lblDrAccAmt.Text = Math.Abs(lnDrAccAmt).ToString("n2") + "  Cr."
            Else
                lblDrAccAmt.Text = ""
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of cboDrAc_Validated for the credit account. It uses lnCrAccAmt, obsAccList and
    ''' txtIdentifier.
    ''' </summary>
    Private Sub cboCrAc_Validated(sender As Object, e As EventArgs) Handles cboCrAc.Validated
        Try

            If cboCrAc.SelectedIndex = -1 Then
                lblCrAccAmt.Text = ""
                txtIdentifier.Text = ""
            Else
                lnCrAccAmt = oSQL.Run.GetValue("SELECT NetBalance FROM Accbal WHERE accID = " & CInt(cboCrAc.SelectedValue))
                obsAccList.DataSource = oSQL.openQuery("SELECT hID,identifier FROM accList WHERE hID = " & CInt(cboCrAc.SelectedValue), -100)
                txtIdentifier.Text = obsAccList.Current("identifier").ToString
            End If
            If lnCrAccAmt > 0 Then
                lblCrAccAmt.Text = Math.Abs(lnCrAccAmt).ToString("n2") + "  Dr."
            ElseIf lnCrAccAmt < 0 Then
                lblCrAccAmt.Text = Math.Abs(lnCrAccAmt).ToString("n2") + "  Cr."
            Else
                lblCrAccAmt.Text = ""
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a searchable voucher list built from AccountsLedger with the navigator's current
    ''' filter, so an active account filter also limits the search. A returned hID greater than zero
    ''' moves the navigator to that record.
    ''' </summary>
    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        Try
            With New ZENVAREX.Dialogs.ListBrow
                .WindowSize = New Size(950, 600)
                .CaptionList = "Voucher,Date,Dr Ac,Cr Ac,Amount,ID"
                ' The width list is 0 for the ID column, so the hID column is hidden in the list.
                .WidthList = "100,100,300,300,100,0"
                .CloseSupportForFilteredBlank = True
                .BinarySearch = True
            End With
            Dim l_Id As Object = ZENVAREX.Dialogs.ListBrow.Show("SELECT voucher_id,journal_dt,DrAccNm,CrAccNm,dr_amt,hID FROM AccountsLedger " &
                                                      " WHERE " & RecNavigator1.TableParent.Filter &
                                          " ORDER BY journal_dt,entryScreen,hID", "hID", "CrAccNm", "Journal List", Nothing, 3)


            ' Nothing means the list was closed without a choice.
            If IsNothing(l_Id) = False Then

                If l_Id > 0 Then
                    With RecNavigator1
                        .GotoID(l_Id)
                    End With
                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' F4 on either combo dims the form and opens frmHeadList modally. Afterwards both combos are
    ''' reloaded so any accounts added there appear, but both current selections are cleared.
    ''' </summary>
    Private Sub cboCrAc_KeyDown(sender As Object, e As KeyEventArgs) Handles cboDrAc.KeyDown, cboCrAc.KeyDown
        Try
            If (e.KeyCode = Keys.F4) Then
                Me.Opacity = 0.1
                Dim frm As New frmHeadList()
                frm.ShowDialog()
                frm.Dispose()
                Me.Opacity = 1.0
                With cboDrAc
                    .DataSource = oSQL.openQuery("select nm,hID from AccountsList ORDER BY nm", -100)
                    .DisplayMember = "nm"
                    .ValueMember = "hID"
                    .SelectedIndex = -1
                End With
                With cboCrAc
                    .DataSource = oSQL.openQuery("select nm,hID from AccountsList ORDER BY nm", -100)
                    .DisplayMember = "nm"
                    .ValueMember = "hID"
                    .SelectedIndex = -1
                End With
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Blocks add mode without the AddJournal role.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeAdd
        If LocalUsrRole.AddJournal = False Then

            MessageBox.Show("You are not authorised to add record in journal")
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Marks the form as shown, which enables balance refresh on navigation, and loads the
    ''' identifiers of the first record.
    ''' </summary>
    Private Sub JournalEntry_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        IsShown = 1
        Try

            If obs.Count > 0 Then
                obsAccList.DataSource = oSQL.openQuery("SELECT hID,identifier FROM accList WHERE hID = " & CInt(obs.Current("CrAccID")), -100)
                obsAccList1.DataSource = oSQL.openQuery("SELECT hID,identifier FROM accList WHERE hID = " & CInt(obs.Current("DrAccID")), -100)
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles between all listed vouchers and only those of one account; the button caption tracks
    ''' the state, and clicks are ignored when the list is empty. With the Dr radio checked and
    ''' debit account hID 42, the filter becomes dr_side=1 AND DrAccID=42 plus the four-screen
    ''' condition; otherwise CrAccID and the credit combo are used.
    ''' </summary>
    Private Sub btnFilter_Click(sender As Object, e As EventArgs) Handles btnFilter.Click
        If obs.Count > 0 Then
            If btnFilter.Text = "Filter" Then
                btnFilter.Text = "Remove Filter"
                With RecNavigator1
                    If RadioButtonDr.Checked = True Then
                        .TableParent.Filter = "dr_side=1 AND DrAccID=" & CInt(cboDrAc.SelectedValue) & " and (entryScreen='Journal' OR entryScreen='Receive' OR entryScreen='Payment' OR entryScreen='Contra')"
                    Else
                        .TableParent.Filter = "dr_side=1 AND CrAccID=" & CInt(cboCrAc.SelectedValue) & " and (entryScreen='Journal' OR entryScreen='Receive' OR entryScreen='Payment' OR entryScreen='Contra')"
                    End If
                    ' SetPARENT is called again so the navigator reloads obs under the new filter.
                    .SetPARENT(obs, "journal", "hID")
                End With
            Else
                btnFilter.Text = "Filter"
                With RecNavigator1
                    ' Restores the same filter set in Load.
                    .TableParent.Filter = "dr_side=1 AND (entryScreen='Journal' OR entryScreen='Receive' OR entryScreen='Payment' OR entryScreen='Contra')"
                    .SetPARENT(obs, "journal", "hID")
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' The right-click form of Find shows the same list but passes voucher_id where the left-click
    ''' version passes CrAccNm.
    ''' </summary>
    Private Sub btnFind_MouseDown(sender As Object, e As MouseEventArgs) Handles btnFind.MouseDown
        Try
            If e.Button = MouseButtons.Right Then
                With New ZENVAREX.Dialogs.ListBrow
                    .WindowSize = New Size(950, 600)
                    .CaptionList = "Voucher,Date,Dr Ac,Cr Ac,Amount,ID"
                    .WidthList = "100,100,300,300,100,0"
                    .CloseSupportForFilteredBlank = True
                    .BinarySearch = True
                End With
                Dim l_Id As Object = ZENVAREX.Dialogs.ListBrow.Show("SELECT voucher_id,journal_dt,DrAccNm,CrAccNm,dr_amt,hID FROM AccountsLedger " &
                                                          " WHERE " & RecNavigator1.TableParent.Filter &
                                              " ORDER BY journal_dt,entryScreen,hID", "hID", "voucher_id", "Journal List", Nothing, 3)


                If IsNothing(l_Id) = False Then

                    If l_Id > 0 Then
                        With RecNavigator1
                            .GotoID(l_Id)
                        End With
                    End If
                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
