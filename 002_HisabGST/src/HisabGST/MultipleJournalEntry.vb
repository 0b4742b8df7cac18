' A Windows form for entering, editing, deleting, browsing and printing journal vouchers, each
' with one debit account, one credit account and one amount. RecNavigator1 loads rows from the
' journal table into obs, limited to debit-side rows from the Journal, Receive, Payment and Contra
' screens. The add/edit manager oAEM1 raises the Before and On events, where role checks and field
' validation run and where stored procedures or a delete command write to the database. After a
' save, a delete or a navigation, showBal reloads both accounts' identifiers and net balances, and
' validating either account combo refreshes that side on its own. The Filter button and the two
' find handlers narrow the navigator's filter or jump to a record within it.
Imports HisabSys
Imports HisabSys.SystemData
Imports HisabSys.BusinessData
Imports HisabGST.HisabError
Namespace HisabGST
Public Class MultipleJournalEntry
    ''' <summary>
    ''' Holds the journal row under the navigator; the date, voucher, account, amount and narration
    ''' controls are bound to it.
    ''' </summary>
    Private obs As New BindingSource
    Private ReadOnly obsJournalAdjust As New BindingSource
    ''' <summary>
    ''' Holds the credit account's identifier row and feeds txtIdentifier. obsAccList1 does the same
    ''' for the debit account and feeds txtIdentifier1, so the names run opposite to the sides.
    ''' </summary>
    Private obsAccList As New BindingSource
    Private obsAccList1 As New BindingSource
    ''' <summary>
    ''' Last net balances read for the debit and credit accounts. showBal and the two Validated
    ''' handlers share them, so a value stays on screen until one of them overwrites it.
    ''' </summary>
    Private lnDrAccAmt As Decimal = 0
    Private lnCrAccAmt As Decimal = 0
    ''' <summary>
    ''' Set to 1 only in the Shown handler, so navigation events before that point skip the balance
    ''' queries.
    ''' </summary>
    Private IsShown As Integer = 0

    ''' <summary>
    ''' Fills both account combos, gives the identifier sources an empty schema and binds every
    ''' editor to its source before the navigator refreshes.
    ''' </summary>
    Private Sub MultipleJournalEntry_DE() Handles Me.DE
        Try
            ' Each combo shows the account name and returns hID as its value. Clearing the
            ' selection leaves the combo blank rather than on the first account.
            With cboDrAc
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = DataMaster.oSQL.openQuery("select nm,hID from AccountsList ORDER BY nm", -100)
                .SelectedIndex = -1
            End With

            With cboCrAc
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = DataMaster.oSQL.openQuery("select nm,hID from AccountsList ORDER BY nm", -100)
                .SelectedIndex = -1
            End With

            ' The WHERE 1=0 query returns no rows but has the hID and identifier columns, so the
            ' identifier text boxes can bind now, before any account is chosen.
            obsAccList.DataSource = DataMaster.oSQL.openQuery("SELECT hID,identifier FROM acclist WHERE 1=0", -100)
            obsAccList1.DataSource = DataMaster.oSQL.openQuery("SELECT hID,identifier FROM acclist WHERE 1=0", -100)

            dtJournalDt.SetBind(obs, "journal_dt", False)
            txtVouNum.SetBind(obs, "voucher_id", False)
            ' The account combos bind through SelectedValue, so the record's DrAccID and CrAccID
            ' pick the matching hID in the list.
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
    ''' Wires the exit button, configures oAEM1 for neutral mode, selects the debit-side filter
    ''' option and points the navigator at the journal table.
    ''' </summary>
    Private Sub MultipleJournalEntry_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Setting CancelButton makes Esc work as the exit button while no edit is active.
            CancelButton = btnExit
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
                ' Only the debit-side row of each entry is listed, and only rows from these four
                ' entry screens. btnFilter and the find dialogs build on this same clause.
                .TableParent.Filter = "dr_side=1 and (entryScreen='Journal' or entryScreen='Receive' or entryScreen='Payment' or entryScreen='Contra')"
                .SetPARENT(obs, "journal", "hID")
            End With

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The voucher number and both identifiers are filled by code or the database, so they stay
    ''' read-only after every mode change.
    ''' </summary>
    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        Me.txtVouNum.Enabled = False
        Me.txtIdentifier.Enabled = False
        Me.txtIdentifier1.Enabled = False

    End Sub


    ''' <summary>
    ''' When adding, the default date is clamped into the company's financial year. A default before
    ''' the opening date becomes the opening date, one after the closing date becomes the closing
    ''' date, and one inside the year is kept. Both accounts are then cleared.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.addmode Then

                If SystemData.Master.Default_dt >= BusinessData.Options.Company.OpeningDt And SystemData.Master.Default_dt <= BusinessData.Options.Company.ClosingDt Then
                    dtJournalDt.Value = SystemData.Master.Default_dt
                ElseIf SystemData.Master.Default_dt < BusinessData.Options.Company.OpeningDt Then
                    dtJournalDt.Value = BusinessData.Options.Company.OpeningDt
                ElseIf SystemData.Master.Default_dt > BusinessData.Options.Company.ClosingDt Then
                    dtJournalDt.Value = BusinessData.Options.Company.ClosingDt
                End If
                Me.cboDrAc.SelectedIndex = -1
                Me.cboCrAc.SelectedIndex = -1
                Me.Refresh()
            End If
            Me.txtVouNum.Enabled = False

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure: blank date, date outside the financial
    ''' year, no debit account, no credit account, then zero amount. Each failure shows a message
    ''' and focuses the field.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            ' Despite its name, Cancel is True only when every check passes. The last line inverts
            ' it, so the save goes ahead only in that case.
            Dim Cancel As Boolean = False
            If oLIB.isNullDate(dtJournalDt.Value) Then
                oLIB.Msg.Show("Date Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                Cancel = False
                dtJournalDt.Focus()
            ElseIf (dtJournalDt.Value < BusinessData.Options.Company.OpeningDt Or dtJournalDt.Value > BusinessData.Options.Company.ClosingDt) Then
                oLIB.Msg.Show("Date beyond date", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                Cancel = False
                dtJournalDt.Focus()
            ElseIf cboDrAc.SelectedIndex = -1 Then
                oLIB.Msg.Show("Dr A/C Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                Cancel = False
                cboDrAc.Focus()
            ElseIf cboCrAc.SelectedIndex = -1 Then
                oLIB.Msg.Show("Cr A/C Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                Cancel = False
                cboCrAc.Focus()
            ElseIf txtDrAmt.Value = 0 Then
                oLIB.Msg.Show("Amount Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                Cancel = False
                txtDrAmt.Focus()
            Else
                Cancel = True
            End If
            e.Cancel = Not Cancel
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts a new entry through usp_InsertJournal, passing the form's values with dr_side fixed
    ''' at 1 and entryScreen and EntryType set to Journal, then refreshes the balances.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            ' The collection comes from MkParam3Collection before the nine input parameters are
            ' appended, and after the call its first and third entries are read as a result flag
            ' and a message.
            Dim paramC As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            ' The date travels as the current culture's long date string, typed NVarChar, not as a
            ' date value.
            Dim p0 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim p1 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)
            Dim p2 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, cboDrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim p3 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim p4 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Value.ToString, ParameterDirection.Input)
            Dim p5 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            Dim p6 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "Journal", ParameterDirection.Input)
            Dim p7 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
            Dim p8 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "Journal", ParameterDirection.Input)

            paramC.Add(p0)
            paramC.Add(p1)
            paramC.Add(p2)
            paramC.Add(p3)
            paramC.Add(p4)
            paramC.Add(p5)
            paramC.Add(p6)
            paramC.Add(p7)
            paramC.Add(p8)
            DataMaster.oSQL.Paramertic.RunStored("usp_InsertJournal", eConnString.BussinessOrData, paramC, -100)

            ' When the first parameter returns SqlBoolean False, the text in the third is shown.
            ' The balances are refreshed in either case.
            If CType(paramC(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(paramC(2).Value.ToString)
            End If
            showBal()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The edit-role check runs before the Try block and cancels at once. An empty record set also
    ''' cancels the edit.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        If Not LocalUsrRole.EditJournal Then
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
    ''' Updates the current entry through usp_UpdateJournal, keyed by its journalGUID. The voucher
    ''' number and entry screen are not sent.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            Dim paramC As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            Dim p0 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.VarChar, obs.Current("journalGUID").ToString, ParameterDirection.Input)
            Dim p1 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, cboDrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim p2 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim p3 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Value.ToString, ParameterDirection.Input)

            Dim p4 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.TinyInt, 1, ParameterDirection.Input)
            Dim p5 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
            Dim p6 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim p7 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)

            paramC.Add(p0)
            paramC.Add(p1)
            paramC.Add(p2)
            paramC.Add(p3)
            paramC.Add(p4)
            paramC.Add(p5)
            paramC.Add(p6)
            paramC.Add(p7)

            DataMaster.oSQL.Paramertic.RunStored("usp_UpdateJournal", eConnString.BussinessOrData, paramC, -100)

            ' Unlike the add path, the balances are refreshed only when the first parameter does
            ' not report failure.
            If CType(paramC(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(paramC(2).Value.ToString)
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
    ''' Blocks deletion without the delete role, or when there is no current record.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        If Not LocalUsrRole.DeleteJournal Then
            MessageBox.Show("You are not authorised to delete journal entry")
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
    ''' Asks for confirmation, then deletes every journal row whose journalGUID matches the current
    ''' record. Answering No cancels the delete through e.Cancel.
    ''' </summary>
    Private Sub oAEM1_OnDel(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try

            Dim msgText As String = "Want to delete this transsaction"
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = System.Drawing.Color.FromArgb(214, 227, 250)

            If oLIB.Msg.Show(msgText + "?", "2", oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question) = eYesNoANS.Yes Then
                ' Matching on journalGUID rather than hID removes all rows that share the entry's
                ' GUID, not only the debit-side row in obs.
                DataMaster.oSQL.Run.DeleteCommand("journal", oLIB.GetExpr("journalGUID", obs.Current("journalGUID").ToString, eDataType.Strings), eConnString.BussinessOrData)
            Else
                e.Cancel = True
            End If
            ' Runs whether or not the user confirmed, so the labels also refresh after a declined
            ' delete.
            showBal()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Needs the print role and a current record. It previews JournalVoucher.rpt filtered to the
    ''' current row's hID in AccountsLedger, with the group tree hidden.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        If Not LocalUsrRole.PrintJournal Then
            MessageBox.Show("You are not authorised to print voucher")
            Exit Sub
        End If


        Try
            If obs.Count > 0 Then
                Dim colX As New ArrayList

                Dim DrToal As Decimal = 0
                Dim CrTotal As Decimal = 0
                Dim oWinView As sCrystalAttribs
                oWinView.SetDefault()

                oWinView.WinTitle = "Journal Voucher"
                oWinView.DisplayGroupTree = False
                oWinView.ShowGroupTreeButton = False
                HisabSAP.Reports.Preview("JournalVoucher.rpt", oWinView, "{AccountsLedger.hID} = " + obs.Current("hID").ToString, colX, Nothing)
            Else
                MessageBox.Show("No record")
            End If


        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the identifiers and balances in step with the record the navigator moves to, but only
    ''' once the form has been shown.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(e As ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        If IsShown = 1 Then
            showBal()
        End If


    End Sub

    ''' <summary>
    ''' Reloads both identifier sources from the current record's account IDs, then reads each
    ''' account's NetBalance from Accbal using the combo values. A positive balance shows as Dr, a
    ''' negative one as Cr and zero as blank. For example, -1500.5 displays as 1,500.50  Cr. under
    ''' an en-US culture.
    ''' </summary>
    Private Sub showBal()
        Try
            ' With no records, the queries are skipped and the labels are redrawn from the
            ' balances left by the last read.
            If obs.Count > 0 Then
                obsAccList.DataSource = DataMaster.oSQL.openQuery("SELECT hID,identifier FROM accList WHERE hID = " & CLng(obs.Current("CrAccID")), -100)
                obsAccList1.DataSource = DataMaster.oSQL.openQuery("SELECT hID,identifier FROM accList WHERE hID = " & CLng(obs.Current("DrAccID")), -100)

                ' The balances come from the combos' SelectedValue, not from obs.Current, so they
                ' follow whatever account is selected on screen.
                lnDrAccAmt = DataMaster.oSQL.Run.GetValue("SELECT NetBalance FROM Accbal WHERE accID = " & CLng(cboDrAc.SelectedValue))
                lnCrAccAmt = DataMaster.oSQL.Run.GetValue("SELECT NetBalance FROM Accbal WHERE accID = " & CLng(cboCrAc.SelectedValue))
            End If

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
    ''' After the debit combo loses focus, this shows that account's identifier and balance. With no
    ''' selection, both are cleared and no query runs.
    ''' </summary>
    Private Sub cboDrAc_Validated(sender As Object, e As EventArgs) Handles cboDrAc.Validated
        Try
            If cboDrAc.SelectedIndex = -1 Then
                lblDrAccAmt.Text = ""
                txtIdentifier1.Text = ""
                Exit Sub
            End If


            lnDrAccAmt = DataMaster.oSQL.Run.GetValue("SELECT NetBalance FROM Accbal WHERE accID = " & CLng(cboDrAc.SelectedValue))

            obsAccList1.DataSource = DataMaster.oSQL.openQuery("SELECT hID,identifier FROM accList WHERE hID = " & CLng(cboDrAc.SelectedValue), -100)
            ' Assumes the query returned a row for the selected hID. An empty result makes Current
            ' Nothing, and the error is reported through the catch block.
            txtIdentifier1.Text = obsAccList1.Current("identifier").ToString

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
    ''' Mirrors the debit handler for the credit account, using obsAccList and txtIdentifier.
    ''' </summary>
    Private Sub cboCrAc_Validated(sender As Object, e As EventArgs) Handles cboCrAc.Validated
        Try

            If cboCrAc.SelectedIndex = -1 Then
                lblCrAccAmt.Text = ""
                txtIdentifier.Text = ""
                Exit Sub
            End If


            lnCrAccAmt = DataMaster.oSQL.Run.GetValue("SELECT NetBalance FROM Accbal WHERE accID = " & CLng(cboCrAc.SelectedValue))
            obsAccList.DataSource = DataMaster.oSQL.openQuery("SELECT hID,identifier FROM accList WHERE hID = " & CLng(cboCrAc.SelectedValue), -100)
            txtIdentifier.Text = obsAccList.Current("identifier").ToString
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
    ''' Opens a searchable list of ledger rows under the navigator's current filter, so an active
    ''' account filter also limits the list. Choosing a row moves the navigator to its hID.
    ''' </summary>
    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        Try

            ZENVAREX.Dialogs.ListBrow.WindowSize = New Size(950, 600)
            ZENVAREX.Dialogs.ListBrow.CaptionList = "Voucher,Date,Dr Ac,Cr Ac,Amount,ID"
            ' The last width is 0, so the hID column is returned but not shown.
            ZENVAREX.Dialogs.ListBrow.WidthList = "100,100,300,300,100,0"
            ZENVAREX.Dialogs.ListBrow.CloseSupportForFilteredBlank = True
            ZENVAREX.Dialogs.ListBrow.BinarySearch = True
            ' Left-click searches on the credit account name; the right-click handler below
            ' searches on the voucher number instead.
            Dim id As Object = ZENVAREX.Dialogs.ListBrow.Show("SELECT voucher_id,journal_dt,DrAccNm,CrAccNm,dr_amt,hID FROM AccountsLedger WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY journal_dt,entryScreen,hID", "hID", "CrAccNm", "Journal List", Nothing, 3)
            ' Nothing means the dialog was closed without a choice. Only a positive id leads to
            ' navigation.
            If id Is Nothing Then Exit Sub
            If id > 0 Then
                With RecNavigator1
                    .GotoID(id)
                End With
                Return
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' F4 on either combo dims this form, opens frmHeadList modally, then reloads both account
    ''' lists so new or changed accounts appear.
    ''' </summary>
    Private Sub cboCrAc_KeyDown(sender As Object, e As KeyEventArgs) Handles cboCrAc.KeyDown, cboDrAc.KeyDown
        Try
            If e.KeyCode = Keys.F4 Then
                ' The opacity drop leaves this form faintly visible behind the dialog, and it is
                ' restored once the dialog closes.
                Me.Opacity = 0.1
                With New frmHeadList
                    .ShowDialog()
                    .Dispose()
                End With
                Me.Opacity = 1

                With cboDrAc
                    .DataSource = DataMaster.oSQL.openQuery("select nm,hID from AccountsList ORDER BY nm", -100)
                    .DisplayMember = "nm"
                    .ValueMember = "hID"
                    ' Reloading clears both selections, so any accounts chosen before F4 must be
                    ' picked again.
                    .SelectedIndex = -1
                End With

                With cboCrAc
                    .DataSource = DataMaster.oSQL.openQuery("select nm,hID from AccountsList ORDER BY nm", -100)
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
    ''' Adding is refused without the add role. No other precondition applies here.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        If Not LocalUsrRole.AddJournal Then
            MessageBox.Show("You are not authorised to add record in journal")
            e.Cancel = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Marks the form as shown so later navigations refresh the balances, then loads the
    ''' identifiers for the first record. The balance labels are not filled here.
    ''' </summary>
    Private Sub MultipleJournalEntry_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        IsShown = 1
        Try
            If obs.Count > 0 Then
                obsAccList.DataSource = DataMaster.oSQL.openQuery("SELECT hID,identifier FROM accList WHERE hID = " & CLng(obs.Current("CrAccID")), -100)
                obsAccList1.DataSource = DataMaster.oSQL.openQuery("SELECT hID,identifier FROM accList WHERE hID = " & CLng(obs.Current("DrAccID")), -100)
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Toggles between the default filter and one limited to the selected debit or credit account,
    ''' depending on the radio buttons. It does nothing when there are no records. For example, with
    ''' debit selected and account 42, the filter becomes dr_side=1 AND DrAccID=42 plus the
    ''' entry-screen clause.
    ''' </summary>
    Private Sub btnFilter_Click(sender As Object, e As EventArgs) Handles btnFilter.Click

        If obs.Count > 0 Then
            If btnFilter.Text = "Filter" Then
                btnFilter.Text = "Remove Filter"
                With RecNavigator1
                    If RadioButtonDr.Checked Then
                        .TableParent.Filter = "dr_side=1 AND DrAccID=" & CLng(cboDrAc.SelectedValue) & " and (entryScreen='Journal' OR entryScreen='Receive' OR entryScreen='Payment' OR entryScreen='Contra')"
                    Else
                        .TableParent.Filter = "dr_side=1 AND CrAccID=" & CLng(cboCrAc.SelectedValue) & " and (entryScreen='Journal' OR entryScreen='Receive' OR entryScreen='Payment' OR entryScreen='Contra')"
                    End If

                    ' SetPARENT is called again after the filter changes so that obs reloads under
                    ' the new clause.
                    .SetPARENT(obs, "journal", "hID")
                End With
            Else
                btnFilter.Text = "Filter"
                With RecNavigator1
                    .TableParent.Filter = "dr_side=1 AND (entryScreen='Journal' OR entryScreen='Receive' OR entryScreen='Payment' OR entryScreen='Contra')"
                    .SetPARENT(obs, "journal", "hID")
                End With
            End If
        End If

    End Sub

    ''' <summary>
    ''' A right-click version of the find dialog that searches on voucher_id instead of the credit
    ''' account name. Left clicks are handled by btnFind_Click.
    ''' </summary>
    Private Sub btnFind_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnFind.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ZENVAREX.Dialogs.ListBrow.WindowSize = New Size(950, 600)
                ZENVAREX.Dialogs.ListBrow.CaptionList = "Voucher,Date,Dr Ac,Cr Ac,Amount,ID"
                ZENVAREX.Dialogs.ListBrow.WidthList = "100,100,300,300,100,0"
                ZENVAREX.Dialogs.ListBrow.CloseSupportForFilteredBlank = True
                ZENVAREX.Dialogs.ListBrow.BinarySearch = True
                Dim id As Object = ZENVAREX.Dialogs.ListBrow.Show("SELECT voucher_id,journal_dt,DrAccNm,CrAccNm,dr_amt,hID FROM AccountsLedger WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY journal_dt,entryScreen,hID", "hID", "voucher_id", "Journal List", Nothing, 3)

                If id Is Nothing Then Exit Sub
                If id > 0 Then
                    With RecNavigator1
                        .GotoID(id)
                    End With
                    Return
                End If
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
