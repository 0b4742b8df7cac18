' This form enters and maintains opening balances as journal rows that debit a chosen account
' against credit account 6 on the company opening date. Load wires the account and side combos,
' the summary grid and the record navigator, which reads journal rows filtered to this screen into
' obs. The oAEM1 mode manager raises Before handlers that check permissions and input, then On
' handlers that call stored procedures or delete the row. After each successful write, ShowOpenbal
' reloads the summary grid and the net balance label, and the identifier box follows the selected
' account.
Imports HisabSys.DataMaster, HisabSys, HisabSys.oLIB, HisabSys.BusinessData.Options
Imports HisabSys.oLIB.DataManage
Imports HisabSys.ZENVAREX.Dialogs
Namespace HisabGST
Public Class OpenBal
    ''' <summary>
    ''' The navigator fills this with journal rows and the edit controls bind to its current row;
    ''' edit and delete are refused while it holds no rows.
    ''' </summary>
    Dim obs As New BindingSource
    Private ReadOnly oACC1 As New oAccounts
    Private ReadOnly obs1 As New BindingSource
    ''' <summary>
    ''' Set to a new GUID when add mode starts, and to the current row's journalGUID while a delete
    ''' runs; it is reset to empty after each delete attempt.
    ''' </summary>
    Dim strhGUID As String = ""
    ''' <summary>
    ''' Holds the summed AccOpenBal amount after CInt rounds away the fraction; its sign picks the
    ''' Cr. or Dr. suffix in ShowOpenbal.
    ''' </summary>
    Dim diffOpenBal As Integer
    ''' <summary>
    ''' Rebuilds the summary grid and balance label whenever the DE event is raised.
    ''' </summary>
    Private Sub OpenBal_DE() Handles Me.DE
        ShowOpenbal()
    End Sub
    Private Sub OpenBal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.CancelButton = btnExit
            With oAEM1
                .setTagInvert(btnFind)
                .setTagInvert(btnPrint)
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
                Call .setTagInvert(DataGridView1)
            End With
            With cboDrAc
                ' The bound value is hID, so DrAccID is matched against hID; setting SelectedIndex
                ' to -1 clears the first-item selection the combo makes when it receives a data
                ' source.
                .DataSource = oSQL.openQuery("select nm,hID from OpenBalanceAccounts ORDER BY nm", -100)
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .SelectedIndex = -1
            End With
            With cboDrSide
                ' dr_side is bound to SelectedIndex, so the saved value is this list's zero-based
                ' position; reordering aDrSide would change the meaning of stored rows.
                .Items.AddRange(oACC1.aDrSide)
            End With
            With RecNavigator1
                .SetConnString()
                ' Restricts the navigator to journal rows crediting account 6 that this screen
                ' created; btnFind_Click appends the same filter text to its search query.
                .TableParent.Filter = "CrAccID=6 and entryScreen='" & "OpenBal" & "'"
                .SetPARENT(obs, "journal", "hID")
            End With
            SetBIND(cboDrAc, obs, "DrAccID", "SelectedValue", False)
            SetBIND(txtDrAmt, obs, "dr_amt")
            ' The side is stored as the combo's index rather than its text, matching the index
            ' passed as @dr_side on save.
            SetBIND(cboDrSide, obs, "dr_side", "SelectedIndex", False)
            txtVouID.SetBind(obs, "voucher_id", False)
            With DataGridView1
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = False
                .RowHeades.HeadersWidth = 20
            End With
            With DataGridView1.ColDisplay
                ' The zero width hides hID, but DataGridView1_CellContentClick still reads that
                ' column by name to move the navigator.
                .CaptionList = "Accounts, Dr. Amount, Cr. Amount,hID"
                .WidthList = "200,120,120,0"
            End With
            With DataGridView1.ColHeades
                .ApplyCustom = True
                .FillColor.FillColor = Color.Pink
                .FillColor.FillColorA = Color.DarkGreen
                .FillColor.FillColorB = Color.Yellow
                .FillColor.FillColorC = Color.Firebrick
            End With
            DataGridView1.Font = New Drawing.Font(DataGridView1.Font.FontFamily, 12)
            DataGridView1.ColHeades.HeadersHeight = 30

        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Identifier and voucher ID stay read-only in every mode; the identifier is filled from
    ''' AccountsList by the account lookups below.
    ''' </summary>
    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        txtIdentifier.Enabled = False
        txtVouID.Enabled = False
    End Sub

    ''' <summary>
    ''' Add mode clears the account and takes a fresh GUID; in both add and edit, the voucher box is
    ''' locked and focus goes to the account combo.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.addmode Then
                cboDrAc.SelectedIndex = -1
                strhGUID = GUIDs.GUID
                Refresh()
            End If
            txtVouID.Enabled = False
            cboDrAc.Focus()
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Checks run in order (account, amount, side), and only the first failure is reported and
    ''' focused.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim V As Boolean = False
            If cboDrAc.SelectedIndex = -1 Then
                oLIB.Msg.Show("Dr A/C Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                V = False
                cboDrAc.Focus()
            ElseIf txtDrAmt.Value = 0.00D Then
                oLIB.Msg.Show("Amount Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                V = False
                txtDrAmt.Focus()
            ElseIf cboDrSide.SelectedIndex = -1 Then
                oLIB.Msg.Show("Dr Side Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                V = False
                cboDrSide.Focus()
            Else
                V = True
            End If
            ' Cancelling here stops the save when no account or side is chosen or the amount is zero.
            e.Cancel = Not V
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the insert parameters: the date is the company opening date, the credit account is
    ''' fixed at 6, and the side is the combo index. Both EntryType and entryScreen are "OpenBal",
    ''' which keeps the row inside the navigator filter.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            Dim oParam = oSQL.Paramertic.MkParam3Collection(100)
            Dim par_journal_dt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.Date, BusinessData.Options.Company.OpeningDt.ToLongDateString, ParameterDirection.Input)
            Dim par_EnTryType As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@EntryType", SqlDbType.NVarChar, "OpenBal", ParameterDirection.Input)
            Dim par_remarks As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim par_drac As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, cboDrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim par_crac As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, 6, ParameterDirection.Input)
            Dim par_dr_amt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Value.ToString, ParameterDirection.Input)
            Dim par_dr_side As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.TinyInt, cboDrSide.SelectedIndex, ParameterDirection.Input)
            Dim par_entryScreen As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.VarChar, "OpenBal", ParameterDirection.Input)
            Dim par_create_user As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, update_by.ToString, ParameterDirection.Input)
            oParam.Add(par_journal_dt)
            oParam.Add(par_EnTryType)
            oParam.Add(par_remarks)
            oParam.Add(par_drac)
            oParam.Add(par_crac)
            oParam.Add(par_dr_amt)
            oParam.Add(par_dr_side)
            oParam.Add(par_entryScreen)
            oParam.Add(par_create_user)
            oSQL.Paramertic.RunStored("usp_AddOpeningBalance", HisabSys.eConnString.BussinessOrData, oParam, -100)
            ' Position 0 is read as a SqlBoolean status and position 2 as message text, so those
            ' positions must be the entries the collection starts with, ahead of the nine added
            ' above. False shows the message and leaves the grid as it was; True reloads it.
            Dim cmp As Boolean = CBool((CType(oParam(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False))
            If cmp Then
                MessageBox.Show(oParam(2).Value.ToString)
            Else
                ShowOpenbal()
            End If
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The permission check runs before the Try, so a user without EditJournal is refused before
    ''' the record count is read.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        If Not LocalUsrRole.EditJournal Then
            MessageBox.Show("You are not authorised to edit journal")
            e.Cancel = True
            Exit Sub
        End If
        Try
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
                Exit Sub
            Else
            End If
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The current row's journalGUID identifies the row to update; only the account, amount, side
    ''' and editing user are sent, so the date and remarks set on insert are untouched.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            Dim oParam = oSQL.Paramertic.MkParam3Collection(100)
            Dim par_journalGUID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.VarChar, obs.Current("journalGUID").ToString, ParameterDirection.Input)
            Dim par_drac As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, cboDrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim par_crac As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, 6, ParameterDirection.Input)
            Dim par_dr_amt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Value.ToString, ParameterDirection.Input)
            Dim par_dr_side As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.TinyInt, cboDrSide.SelectedIndex, ParameterDirection.Input)
            Dim par_edit_user As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, update_by.ToString, ParameterDirection.Input)
            oParam.Add(par_journalGUID)
            oParam.Add(par_drac)
            oParam.Add(par_crac)
            oParam.Add(par_dr_amt)
            oParam.Add(par_dr_side)
            oParam.Add(par_edit_user)
            oSQL.Paramertic.RunStored("usp_UpdateOpeningBalance", HisabSys.eConnString.BussinessOrData, oParam, -100)
            ' Same status handling as the add path: a False flag shows the message at position 2,
            ' otherwise the summary is refreshed.
            Dim cmp As Boolean = CBool((CType(oParam(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False))
            If cmp Then
                MessageBox.Show(oParam(2).Value.ToString)
            Else
                ShowOpenbal()
            End If
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Requires DeleteJournal and at least one loaded row before oAEM1 proceeds to OnDel.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        If Not LocalUsrRole.DeleteJournal Then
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
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes straight from the journal table by journalGUID once the user answers Yes; a No sets
    ''' Cancel so the mode manager knows nothing was removed. The summary is reloaded on either
    ''' answer.
    ''' </summary>
    Private Sub oAEM1_OnDel(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim delstr As String = "Want to delete this transsaction"
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            If oLIB.Msg.Show(delstr & "?", CStr(2), oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question) = eYesNoANS.YES Then
                strhGUID = obs.Current("journalGUID").ToString
                oSQL.Run.DeleteCommand("journal", GetExpr("journalGUID", strhGUID, eDataType.Strings),
                    eConnString.BussinessOrData)
            Else
                e.Cancel = True
            End If
            strhGUID = ""
            ShowOpenbal()
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The report filter uses credit account 6, the same account the form saves against, so it
    ''' lists the same entries.
    ''' </summary>
    Private Sub btnPrint_Click(sender As System.Object, e As System.EventArgs) Handles btnPrint.Click
        Try
            Dim crAttrib As sCrystalAttribs
            crAttrib.SetDefault()
            crAttrib.WinTitle = "Opening Balance"
            crAttrib.DisplayGroupTree = False
            crAttrib.ShowGroupTreeButton = False
            Call HisabSAP.Reports.Preview("OpeningBalance.rpt", crAttrib, "{AccountsLedger.CrAccID} = 6", Nothing, Nothing)
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the summary grid from AccOpenBal and recomputes the net balance shown in lblOpenBal.
    ''' </summary>
    Private Sub ShowOpenbal()
        Try
            DataGridView1.DataSource = oSQL.openQuery("select nm AS 'Accounts Name', DrAmt AS 'Dr. Amount', CrAmt AS 'Cr. Amount',hID from AccOpenBal ORDER BY nm", eConnString.BussinessOrData, -100)
            ' The sum query runs twice, once for the null test and once for the value. With no
            ' rows the sum is DBNull and becomes 0, which shows "0  Cr.".
            diffOpenBal = CInt(IIf(IsDBNull(oSQL.Run.GetValue("select sum(amount) from AccOpenBal", eConnString.BussinessOrData)), 0, oSQL.Run.GetValue("select sum(amount) from AccOpenBal", eConnString.BussinessOrData)))
            ' Columns 1 and 2 are the Dr. and Cr. amounts because of the column order in the
            ' select above; changing that order changes which columns get the n2 format.
            DataGridView1.Columns(1).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(2).DefaultCellStyle.Format = "n2"
            ' Zero or positive shows as credit, negative as debit, always without a sign. For
            ' example, a sum of -1500.75 gives CInt -1501 and the label "1501  Dr.".
            If diffOpenBal >= 0 Then
                lblOpenBal.Text = Math.Abs(diffOpenBal).ToString & "  Cr."
            Else
                lblOpenBal.Text = Math.Abs(diffOpenBal).ToString & "  Dr."
            End If
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' F4 opens frmHeadList modally with this form dimmed to 10% opacity. The account list is then
    ''' reloaded so accounts added in that dialog appear; the display and value members set in Load
    ''' still apply.
    ''' </summary>
    Private Sub cboDrAc_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles cboDrAc.KeyDown
        Try

            If e.KeyCode = Keys.F4 Then
                Opacity = 0.1
                Dim frm As New frmHeadList
                frm.ShowDialog()
                frm.Dispose()
                Me.Opacity = 1
                With cboDrAc
                    .DataSource = oSQL.openQuery("select nm,hID from OpenBalanceAccounts ORDER BY nm", -100)
                End With
                Me.Refresh()
            End If
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lists ledger rows under the navigator's current filter and moves the navigator to the ID
    ''' that is returned; an empty return leaves the position unchanged.
    ''' </summary>
    Private Sub btnFind_Click(sender As System.Object, e As System.EventArgs) Handles btnFind.Click
        Try
            LookList.Title2 = "List"
            LookList.CaptionList = "Ledger,Amount,ID"
            LookList.WidthList = "450,100,0"
            LookList.WindowSize = New Size(550, 500)
            LookList.HighlighterColor = Color.Plum
            LookList.FontSize = 12
            Dim SQL = "SELECT DrAccNm,dr_amt,hID FROM AccountsLedger WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY DrAccNm"
            Dim rValue As Object = LookList.Show(SQL, 2, "Journal List", Nothing, 3)
            If Len(rValue.ToString) > 0 Then
                With RecNavigator1
                    .GotoID(CInt(rValue))
                End With
            End If
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Header clicks give RowIndex -1 and are ignored; otherwise the row's hID is passed to the
    ''' navigator, and a value of 0 or less is skipped.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Try
            If e.RowIndex = -1 Then Exit Sub
            Dim rc As Object = DataGridView1.CurrentRow.Cells("hID").Value
            If rc > 0 Then
                With RecNavigator1
                    .GotoID(CInt(rc))
                End With
            End If
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs only while adding or editing with an account chosen, so browsing past records does not
    ''' query here. The navigation and Shown handlers below run the same identifier lookup.
    ''' </summary>
    Private Sub cboDrAc_Validated(sender As Object, e As System.EventArgs) Handles cboDrAc.Validated
        If (oAEM1.addmode Or oAEM1.editmode) AndAlso cboDrAc.SelectedIndex >= 0 Then
            ' The selected hID is concatenated into the SQL text; the value comes from the combo's
            ' own hID column.
            Dim aID As Object = oSQL.Run.GetValue("SELECT identifier FROM AccountsList WHERE hID = " & cboDrAc.SelectedValue.ToString, eConnString.BussinessOrData)
            If aID.ToString.Length > 0 Then
                txtIdentifier.Text = aID.ToString
            Else
                txtIdentifier.Text = ""
            End If

        End If

    End Sub

    ''' <summary>
    ''' After each move the identifier box is refilled from the account bound to the new current
    ''' row; with no rows it keeps its previous text.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        If obs.Count > 0 Then
            If cboDrAc.SelectedIndex >= 0 Then
                Dim aID As Object = oSQL.Run.GetValue("SELECT identifier FROM AccountsList WHERE hID = " & cboDrAc.SelectedValue.ToString, eConnString.BussinessOrData)
                If aID.ToString.Length > 0 Then
                    txtIdentifier.Text = aID.ToString
                Else
                    txtIdentifier.Text = ""
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Covers the first record bound before the form appears, since navigation events may not have
    ''' filled the identifier yet.
    ''' </summary>
    Private Sub OpenBal_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If cboDrAc.SelectedIndex >= 0 Then
            Dim aID As Object = oSQL.Run.GetValue("SELECT identifier FROM AccountsList WHERE hID = " & cboDrAc.SelectedValue.ToString, eConnString.BussinessOrData)
            If aID.ToString.Length > 0 Then
                txtIdentifier.Text = aID.ToString
            Else
                txtIdentifier.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancelling here stops oAEM1 from entering add mode, so OnAddEdit never runs for a user
    ''' without AddJournal.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        If Not LocalUsrRole.AddJournal Then
            MessageBox.Show("You are not authorised to add record in journal")
            e.Cancel = True
            Exit Sub
        End If
    End Sub
End Class
End Namespace
