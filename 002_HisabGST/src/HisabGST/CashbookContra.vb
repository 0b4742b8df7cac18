' Runs a data-entry form for contra vouchers: journal rows that name one debit account, one credit
' account and one amount, and are stored with dr_side 1 and entryScreen 'Contra'. On Load the
' record navigator is bound to the journal table and filtered to those rows. The DE handler fills
' both account combos and binds every field control to the shared BindingSource. oAEM1 drives add,
' edit and delete through paired events: the Before handlers check user rights, input or an empty
' record and stop the action through e.Cancel, and the On handlers call the stored procedures or
' delete the row. After saves, deletes, account choices and (once the form is shown) navigation,
' the NetBalance of each chosen account is read from Accbal and shown in its label with a Dr. or
' Cr. suffix.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabGST.HisabError

Namespace HisabGST
Public Class CashbookContra

    ''' <summary>
    ''' Holds the current journal row. The navigator fills it through SetPARENT in Load and every
    ''' field binds to it in the DE handler, so Count = 0 means no record is loaded; BeforeEdit,
    ''' BeforeDel and showBal all test for that.
    ''' </summary>
    Dim obs As New BindingSource()
    ''' <summary>
    ''' Last balance read for the debit account. It is kept between calls, so showBal shows it again
    ''' when no record is loaded; zero shows an empty label.
    ''' </summary>
    Dim lnDrAccAmt As Decimal = 0
    Dim lnCrAccAmt As Decimal = 0
    ''' <summary>
    ''' Set to 1 only in the Shown handler; until then AfterNavigation skips showBal, so no balance
    ''' queries run while the form loads and the navigator takes its first position.
    ''' </summary>
    Dim IsShown As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Both combos are given their list and have their selection cleared before the bindings are
    ''' added, so the SelectedValue bindings have items to match; DeRefresh then reloads the
    ''' navigator.
    ''' </summary>
    Private Sub CashbookContra_DE() Handles MyBase.DE
        Try
            With Me.cboDrAc
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' Only accounts whose PrimaryLavelID is one of the three listed values are
                ' offered, sorted by name; the same query feeds the credit combo, so either side
                ' can hold any of these accounts.
                .DataSource = oSQL.openQuery("select nm,hID from AccountsList WHERE PrimaryLavelID IN (27,17,28) ORDER BY nm", -100)
                ' Binding a DataSource selects the first item, so -1 is set afterwards to start
                ' with no account chosen.
                .SelectedIndex = -1
            End With
            With Me.cboCrAc
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = oSQL.openQuery("select nm,hID from AccountsList WHERE PrimaryLavelID IN (27,17,28) ORDER BY nm", -100)
                .SelectedIndex = -1
            End With

            Me.dtJournalDt.SetBind(obs, "journal_dt", False)
            Me.txtVouNum.SetBind(obs, "voucher_id", False)
            ' Combos bind through SelectedValue, so DrAccID and CrAccID hold hID values rather
            ' than names.
            Me.cboDrAc.SetBind(obs, "DrAccID", "SelectedValue", False)
            Me.txtDrAmt.SetBind(obs, "dr_amt", False)
            Me.cboCrAc.SetBind(obs, "CrAccID", "SelectedValue", False)
            Me.txtNarration.SetBind(obs, "journal_remarks", False)

            Me.RecNavigator1.DeRefresh()

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

#Region " Button Event"

    Private Sub CashbookContra_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.CancelButton = btnExit
            With Me.oAEM1
                .setTagInvert(Me.btnFind)
                .setTagInvert(Me.btnPrint)
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, Me.btnAdd, Me.btnEdit, Me.btnDelete, Me.btnExit)
                .CancelByEsc = True
            End With

            With Me.RecNavigator1
                .SetConnString()
                ' btnFind puts this same Filter string into its WHERE clause, so changing it here
                ' also changes the Find list.
                .TableParent.Filter = "dr_side=1 and entryScreen='Contra'"
                ' Rows are keyed on hID; btnFind moves the navigator with GotoID using that key.
                .SetPARENT(obs, "journal", "hID")
            End With

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Setting e.Cancel stops the add before any field is reset by OnAddEdit.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd

        If LocalUsrRole.AddJournal = False Then
            MessageBox.Show("You are not authorised to add record in journal")
            e.Cancel = True
            Exit Sub
        End If

    End Sub

    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            ' Only add mode resets the fields; in edit mode the loaded row keeps its date and
            ' accounts.
            If Me.oAEM1.addmode Then

                ' The inner test is inclusive. A default date equal to OpeningDt or ClosingDt is
                ' used as the voucher date.
                If SystemData.Master.Default_dt >= BusinessData.Options.Company.OpeningDt And SystemData.Master.Default_dt <= BusinessData.Options.Company.ClosingDt Then
                    Me.dtJournalDt.Value = SystemData.Master.Default_dt
                ElseIf SystemData.Master.Default_dt < BusinessData.Options.Company.OpeningDt Then
                    Me.dtJournalDt.Value = BusinessData.Options.Company.OpeningDt
                ElseIf SystemData.Master.Default_dt > BusinessData.Options.Company.ClosingDt Then
                    Me.dtJournalDt.Value = BusinessData.Options.Company.ClosingDt
                End If

                ' The debit account is left for the user and the credit side is preset to the
                ' account with hID 27; the debit balance label is cleared because no debit account
                ' is chosen yet.
                Me.cboDrAc.SelectedIndex = -1
                Me.cboCrAc.SelectedValue = 27
                Me.lblDrAccAmt.Text = ""
                Me.Refresh()
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The checks run in a fixed order and only the first failure is reported, with focus moved to
    ''' that control. For example, a blank debit account together with a zero amount shows only "Dr
    ''' A/C Blank". e.Cancel = Not lvalidate stops the save when any check failed.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave

        Try

            Dim lvalidate As Boolean = False

            If oLIB.isNullDate(Me.dtJournalDt.Value) Then
                oLIB.Msg.Show("Date Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                lvalidate = False
                Me.dtJournalDt.Focus()
            ElseIf Me.dtJournalDt.Value < BusinessData.Options.Company.OpeningDt Or Me.dtJournalDt.Value > BusinessData.Options.Company.ClosingDt Then
                oLIB.Msg.Show("Date beyond date", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                lvalidate = False
                Me.dtJournalDt.Focus()
            ElseIf Me.cboDrAc.SelectedIndex = -1 Then
                oLIB.Msg.Show("Dr A/C Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                lvalidate = False
                Me.cboDrAc.Focus()
            ElseIf Me.cboCrAc.SelectedIndex = -1 Then
                oLIB.Msg.Show("Cr A/C Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                lvalidate = False
                Me.cboCrAc.Focus()
            ElseIf Me.txtDrAmt.Value = 0 Then
                oLIB.Msg.Show("Amount Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                lvalidate = False
                Me.txtDrAmt.Focus()
            Else
                lvalidate = True
            End If
            e.Cancel = Not lvalidate

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnAddSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            ' MkParam3Collection(100) returns a list that already holds leading parameters. After
            ' the call, Item(0) is read as a SqlBoolean success flag and Item(2) as the message,
            ' so the parameters added below must come after those entries.
            Dim oParam As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            ' ToLongDateString formats with the current culture, so the procedure receives the
            ' date as text in that long format through an NVarChar parameter.
            oParam.Add(oSQL.Paramertic.MkParam("@journal_dt", System.Data.SqlDbType.NVarChar, Me.dtJournalDt.Value.ToLongDateString, System.Data.ParameterDirection.Input))
            oParam.Add(oSQL.Paramertic.MkParam("@journal_remarks", System.Data.SqlDbType.VarChar, Me.txtNarration.Text.ToString, System.Data.ParameterDirection.Input))
            oParam.Add(oSQL.Paramertic.MkParam("@DrAccID", System.Data.SqlDbType.Int, Me.cboDrAc.SelectedValue.ToString, System.Data.ParameterDirection.Input))
            oParam.Add(oSQL.Paramertic.MkParam("@CrAccID", System.Data.SqlDbType.Int, Me.cboCrAc.SelectedValue.ToString, System.Data.ParameterDirection.Input))
            oParam.Add(oSQL.Paramertic.MkParam("@dr_amt", System.Data.SqlDbType.Decimal, Me.txtDrAmt.Value.ToString, System.Data.ParameterDirection.Input))
            ' These dr_side and entryScreen values match the navigator's filter; a row saved with
            ' other values would not appear in this form's navigation.
            oParam.Add(oSQL.Paramertic.MkParam("@dr_side", System.Data.SqlDbType.Int, 1, System.Data.ParameterDirection.Input))
            oParam.Add(oSQL.Paramertic.MkParam("@entryScreen", System.Data.SqlDbType.Char, "Contra", System.Data.ParameterDirection.Input))
            oParam.Add(oSQL.Paramertic.MkParam("@create_user", System.Data.SqlDbType.Int, oLIB.update_by.ToString, System.Data.ParameterDirection.Input))
            oParam.Add(oSQL.Paramertic.MkParam("@EntryType", System.Data.SqlDbType.Char, "Contra", System.Data.ParameterDirection.Input))
            oSQL.Paramertic.RunStored("usp_InsertJournal", eConnString.BussinessOrData, oParam, -100)

            ' A False flag means the procedure rejected the insert; its message from the third
            ' parameter is shown and e.Cancel reports the failure back to oAEM1.
            If CType(oParam.Item(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(oParam.Item(2).Value.ToString)
                e.Cancel = True
            End If
            ' showBal reads the balances of the accounts that are still selected in the combos.
            showBal()

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The rights check exits before the Try. Only after it passes is an empty binding source
    ''' rejected, so an edit needs a current row, which OnEditSave reads journalGUID from.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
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

    Private Sub oAEM1_OnEditSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave

        Try
            Dim oParam As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            ' The update finds the row by journalGUID from obs.Current, not by hID. The parameters
            ' are added in a different order from the insert, but the result is read from the same
            ' leading entries.
            oParam.Add(oSQL.Paramertic.MkParam("@journalGUID", System.Data.SqlDbType.VarChar, obs.Current("journalGUID").ToString, System.Data.ParameterDirection.Input))
            oParam.Add(oSQL.Paramertic.MkParam("@DrAccID", System.Data.SqlDbType.Int, Me.cboDrAc.SelectedValue.ToString, System.Data.ParameterDirection.Input))
            oParam.Add(oSQL.Paramertic.MkParam("@CrAccID", System.Data.SqlDbType.Int, Me.cboCrAc.SelectedValue.ToString, System.Data.ParameterDirection.Input))
            oParam.Add(oSQL.Paramertic.MkParam("@dr_amt", System.Data.SqlDbType.Decimal, Me.txtDrAmt.Value.ToString, System.Data.ParameterDirection.Input))
            oParam.Add(oSQL.Paramertic.MkParam("@dr_side", System.Data.SqlDbType.TinyInt, 1, System.Data.ParameterDirection.Input))
            oParam.Add(oSQL.Paramertic.MkParam("@edit_user", System.Data.SqlDbType.Int, oLIB.update_by.ToString, System.Data.ParameterDirection.Input))
            oParam.Add(oSQL.Paramertic.MkParam("@journal_dt", System.Data.SqlDbType.NVarChar, Me.dtJournalDt.Value.ToLongDateString, System.Data.ParameterDirection.Input))
            oParam.Add(oSQL.Paramertic.MkParam("@journal_remarks", System.Data.SqlDbType.VarChar, Me.txtNarration.Text.ToString, System.Data.ParameterDirection.Input))
            oSQL.Paramertic.RunStored("usp_UpdateJournal", eConnString.BussinessOrData, oParam, -100)
            ' Unlike the insert handler, showBal runs here only when the update succeeded.
            If CType(oParam.Item(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(oParam.Item(2).Value.ToString)
                e.Cancel = True
            Else
                showBal()
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same order as BeforeEdit: rights first, then a check that a current row exists for OnDel to
    ''' read journalGUID from.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        If LocalUsrRole.DeleteJournal = False Then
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
    ''' Asks for confirmation with a larger font and a light fill colour. Yes deletes the journal
    ''' rows whose journalGUID matches the current row; the condition is built as a string
    ''' expression by GetExpr. No cancels through e.Cancel. showBal runs in both cases.
    ''' </summary>
    Private Sub oAEM1_OnDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim LocalMsg As String
            LocalMsg = "Want to delete this transsaction"
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            If oLIB.Msg.Show(LocalMsg & "?", Me.Text, oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question) = eYesNoANS.Yes Then
                oSQL.Run.DeleteCommand("journal", oLIB.GetExpr("journalGUID", obs.Current("journalGUID").ToString, eDataType.Strings), eConnString.BussinessOrData)
            Else
                e.Cancel = True
            End If
            showBal()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only the rights check is done here; when it passes, the handler ends without further action.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        If LocalUsrRole.PrintJournal = False Then
            MessageBox.Show("You are not authorised to print voucher")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Refreshes both balance labels for the newly current row, but only once Shown has set
    ''' IsShown.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        If IsShown = 1 Then showBal()
    End Sub

    ''' <summary>
    ''' When a row is loaded, reads NetBalance for both selected accounts, and a missing Accbal row
    ''' (Nothing) counts as 0. Each amount is then shown as its absolute value to two decimals with
    ''' a side suffix: positive is Dr., negative Cr., zero blank. For example, -1250.5 becomes
    ''' "1,250.50  Cr." with the current culture's separators. With no row loaded, the previous
    ''' field values are shown again.
    ''' </summary>
    Private Sub showBal()
        Try
            If obs.Count > 0 Then

                Dim loDrAmt, loCrAmt As Object
                ' CInt turns the combo's SelectedValue into the integer account ID that is joined
                ' into the query text.
                loDrAmt = oSQL.Run.GetValue("SELECT NetBalance FROM Accbal WHERE accID = " & CInt(cboDrAc.SelectedValue).ToString)
                loCrAmt = oSQL.Run.GetValue("SELECT NetBalance FROM Accbal WHERE accID = " & CInt(cboCrAc.SelectedValue).ToString)
                If loDrAmt Is Nothing Then
                    lnDrAccAmt = 0
                Else
                    ' Assigning the Object result to a Decimal field relies on VB's implicit
                    ' conversion, which the compiler allows only with Option Strict off.
                    lnDrAccAmt = loDrAmt
                End If
                If loCrAmt Is Nothing Then
                    lnCrAccAmt = 0
                Else
                    lnCrAccAmt = loCrAmt
                End If
            End If

            If lnDrAccAmt > 0 Then
                Me.lblDrAccAmt.Text = Math.Abs(lnDrAccAmt).ToString("n2") & "  Dr."
            ElseIf lnDrAccAmt < 0 Then
                Me.lblDrAccAmt.Text = Math.Abs(lnDrAccAmt).ToString("n2") & "  Cr."
            Else
                Me.lblDrAccAmt.Text = ""
            End If
            If lnCrAccAmt > 0 Then
                Me.lblCrAccAmt.Text = Math.Abs(lnCrAccAmt).ToString("n2") & "  Dr."
            ElseIf lnCrAccAmt < 0 Then
                Me.lblCrAccAmt.Text = Math.Abs(lnCrAccAmt).ToString("n2") & "  Cr."
            Else
                Me.lblCrAccAmt.Text = ""
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles both SelectedIndexChanged and Validated, so picking an account or leaving the combo
    ''' refreshes the debit label. This repeats the debit half of showBal for the debit account
    ''' alone.
    ''' </summary>
    Private Sub cboDrAc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDrAc.SelectedIndexChanged, cboDrAc.Validated
        Try
            If cboDrAc.SelectedIndex = -1 Then
                Me.lblDrAccAmt.Text = ""
            Else

                Dim loDrAmt As Object
                loDrAmt = oSQL.Run.GetValue("SELECT NetBalance FROM Accbal WHERE accID = " & CInt(cboDrAc.SelectedValue).ToString)
                If loDrAmt Is Nothing Then
                    lnDrAccAmt = 0
                Else
                    lnDrAccAmt = loDrAmt
                End If
            End If

            If lnDrAccAmt > 0 Then
                Me.lblDrAccAmt.Text = Math.Abs(lnDrAccAmt).ToString("n2") & "  Dr."
            ElseIf lnDrAccAmt < 0 Then
                Me.lblDrAccAmt.Text = Math.Abs(lnDrAccAmt).ToString("n2") & "  Cr."
            Else
                Me.lblDrAccAmt.Text = ""
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the debit handler for the credit combo and lblCrAccAmt, using lnCrAccAmt.
    ''' </summary>
    Private Sub cboCrAc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCrAc.SelectedIndexChanged, cboCrAc.Validated
        Try
            If cboCrAc.SelectedIndex = -1 Then
                Me.lblCrAccAmt.Text = ""
            Else

                Dim loCrAmt As Object
                loCrAmt = oSQL.Run.GetValue("SELECT NetBalance FROM Accbal WHERE accID = " & CInt(cboCrAc.SelectedValue).ToString)
                If loCrAmt Is Nothing Then
                    lnCrAccAmt = 0
                Else
                    lnCrAccAmt = loCrAmt
                End If
            End If

            If lnCrAccAmt > 0 Then
                Me.lblCrAccAmt.Text = Math.Abs(lnCrAccAmt).ToString("n2") & "  Dr."
            ElseIf lnCrAccAmt < 0 Then
                Me.lblCrAccAmt.Text = Math.Abs(lnCrAccAmt).ToString("n2") & "  Cr."
            Else
                Me.lblCrAccAmt.Text = ""
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a list of AccountsLedger rows that match the navigator's filter, ordered by date. The
    ''' fifth column, hID, has width 0, so it is returned but not seen. A returned value above zero
    ''' moves the navigator with GotoID; Nothing or a value of zero or less leaves the position
    ''' unchanged.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Try
            Dim lo As Object
            ZENVAREX.Dialogs.ListBrow.WindowSize = New Size(750, 500)
            ZENVAREX.Dialogs.ListBrow.CaptionList = "Voucher,Date,Dr Ac,Cr Ac,ID"
            ZENVAREX.Dialogs.ListBrow.WidthList = "100,100,300,300,0"
            ZENVAREX.Dialogs.ListBrow.CloseSupportForFilteredBlank = True
            ZENVAREX.Dialogs.ListBrow.BinarySearch = True
            lo = ZENVAREX.Dialogs.ListBrow.Show("SELECT voucher_id,journal_dt,DrAccNm,CrAccNm,hID FROM AccountsLedger" & _
                                          " WHERE " & Me.RecNavigator1.TableParent.Filter & _
                                          " ORDER BY journal_dt", "hID", "CrAccNm", "Journal List", Nothing, 3)
            If lo Is Nothing Then
            Else
                If lo > 0 Then
                    With Me.RecNavigator1
                        .GotoID(lo)
                    End With
                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_AfterModeChange(ByVal sender As Object, ByVal e As HisabSys.AemModeChangeArges) Handles oAEM1.AfterModeChange
        ' Runs after every mode change, so the voucher number box stays read-only in add and edit
        ' modes as well; its text comes only from the bound voucher_id.
        Me.txtVouNum.Enabled = False
    End Sub

    ''' <summary>
    ''' Shown fires after the form is first displayed; from then on every navigation refreshes the
    ''' balances.
    ''' </summary>
    Private Sub CashbookContra_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        IsShown = 1
    End Sub
#End Region

End Class
End Namespace
