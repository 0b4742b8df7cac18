' Records cash payments as journal entries and lets the user browse, add, edit, delete and print
' them. RecNavigator1 loads only journal rows with dr_side=1 and entryScreen 'Payment' into obs,
' and the edit controls are bound to that row. The oAEM1 mode manager drives editing: its Before*
' events check user rights, the presence of a record and field values, and its On* events write
' through stored procedures or a direct delete, then refresh the balance labels. Each navigation
' reloads the bill-wise grid for the current journalGUID and, once the form is visible, the
' account balances. Other buttons open account pickers, a bill-wise adjustment dialog and report
' previews of the voucher, cheque and debit-account ledger.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.oLIB.Msg

Namespace HisabGST
''' <summary>
''' A form whose handlers share one current row through obs and keep balance values in fields
''' between calls. Most of these handlers report errors through HisabError.clsCommon.ShowError
''' instead of letting them escape.
''' </summary>
Public Class CashbookPaymentNew
    ''' <summary>
    ''' RecNavigator1 fills this binding source through SetPARENT, and every handler reads
    ''' obs.Current by column name, so each name used here has to exist in the loaded journal rows.
    ''' </summary>
    Private obs As New BindingSource
    Private ReadOnly oACC1 As New oAccounts
    ''' <summary>
    ''' Holds the last NetBalance fetched for the debit account. showBal and cboDrAc_Validated both
    ''' write it, and it keeps its old value when no new query runs.
    ''' </summary>
    Private lnDrAccAmt As Decimal = 0
    ''' <summary>
    ''' Holds the last NetBalance fetched for the credit account. showBal and cboCrAc_Validated
    ''' update it in the same way as the debit value.
    ''' </summary>
    Private lnCrAccAmt As Decimal = 0
    ''' <summary>
    ''' Stays 0 until the Shown event sets it to 1. Until then AfterNavigation skips showBal, so
    ''' navigation during setup runs no balance queries.
    ''' </summary>
    Private IsShown As Integer = 0
    ''' <summary>
    ''' When greater than 0, add mode preselects this account as the debit account, and date
    ''' validation then skips the payable-accounts picker.
    ''' </summary>
    Private _myVendorID As Integer = 0
    ''' <summary>
    ''' Saves the hID of the current journal before the bill-wise dialog opens, so the navigator can
    ''' go back to that record afterwards.
    ''' </summary>
    Private lnJournal_hID As Integer = 0

    ''' <summary>
    ''' Set by the caller before the form is used, so a payment can start with a chosen debit
    ''' account. Setting it to 0 or less turns that preselection off.
    ''' </summary>
    Public Property myVendorID() As Integer
        Get
            Return Me._myVendorID
        End Get
        Set(ByVal value As Integer)
            Me._myVendorID = value
        End Set
    End Property

    ''' <summary>
    ''' The combo lists are loaded before the bindings are made, so the SelectedValue bindings have
    ''' items to match when DeRefresh loads the first row.
    ''' </summary>
    Private Sub CashbookPaymentNew_DE() Handles Me.DE
        Try
            '-------------------
            txtDrAmt.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
            With cboDrAc
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' Both combos split on the same three PrimaryLavelID values, debit with NOT IN and
                ' credit with IN. The two lists therefore never share an account.
                .DataSource = oSQL.openQuery("select nm,hID from AccountsList WHERE PrimaryLavelID NOT IN (27,17,28) ORDER BY nm")
                ' Setting a DataSource selects the first row. Resetting to -1 leaves the combo
                ' blank until a binding or the user supplies a value.
                .SelectedIndex = -1
            End With
            With cboCrAc
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = oSQL.openQuery("select nm,hID from AccountsList WHERE PrimaryLavelID IN (27,17,28) ORDER BY nm")
                .SelectedIndex = -1
            End With
            '-------------------
            dtJournalDt.SetBind(obs, "journal_dt")
            txtVouNum.SetBind(obs, "voucher_id")
            ' Binding SelectedValue stores the account hID in DrAccID, not the displayed name. The
            ' same holds for cboCrAc and CrAccID.
            cboDrAc.SetBind(obs, "DrAccID", "SelectedValue")
            txtDrAmt.SetBind(obs, "dr_amt")
            cboCrAc.SetBind(obs, "CrAccID", "SelectedValue")
            txtNarration.SetBind(obs, "journal_remarks")
            '-------------------
            RecNavigator1.DeRefresh()
            '-------------------
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Sets up the mode buttons, the navigator's row filter and the appearance of the bill-wise
    ''' grid.
    ''' </summary>
    Private Sub CashbookPaymentNew_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            '--------------------------------
            Me.CancelButton = btnExit
            With oAEM1
                .setTagInvert(btnFind)
                .setTagInvert(btnPrint)
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
                .setTagInvert(btnLedger)
                .setTagInvert(btnAccountList)
            End With
            '--------------------------------
            With RecNavigator1
                .SetConnString()
                ' The find dialogs build their queries from this same filter string, and btnFilter
                ' restores it word for word. Keep these copies matching.
                .TableParent.Filter = "dr_side=1 and entryScreen='Payment'"
                ' Loads the filtered "journal" rows into obs, keyed by hID. GotoID later moves to
                ' a row by this key.
                .SetPARENT(obs, "journal", "hID")
            End With
            '--------------------------------
            With DataGridView1
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = True
                .RowHeades.HeadersWidth = 40
            End With
            '--------------------------------'
            With DataGridView1.ColDisplay
                .CaptionList = "Date, Voucher No, Amount, Referance, Adj. Amount"
                .WidthList = "100,170,160,160,160"
            End With
            '--------------------------------'
            With DataGridView1.ColHeades
                .ApplyCustom = True
                With .FillColor
                    .FillColor = Color.Pink
                    .FillColorA = Color.DarkGreen
                    .FillColorB = Color.Yellow
                    .FillColorC = Color.Firebrick
                End With
            End With
            DataGridView1.Font = New Font(DataGridView1.Font.FontFamily, 12)
            DataGridView1.ColHeades.HeadersHeight = 30
            ' Columns 2 and 4 are Amount and Adj. Amount in CaptionList. With the "n2" format a
            ' value such as 1234.5 shows as 1,234.50 under the current culture.
            DataGridView1.Columns(2).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(4).DefaultCellStyle.Format = "n2"
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Cancelling here stops add mode before any field is cleared.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.BeforeAdd
        If LocalUsrRole.AddAcPayment = False Then
            MessageBox.Show("You are not authorised to add record in cashbook")
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' In add mode, the default date is clamped into the company year: before the opening date
    ''' gives the opening date, after the closing date gives the closing date.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.addmode = True Then
                If SystemData.Master.Default_dt >= BusinessData.Options.Company.OpeningDt And SystemData.Master.Default_dt <= BusinessData.Options.Company.ClosingDt Then
                    dtJournalDt.Value = SystemData.Master.Default_dt
                ElseIf SystemData.Master.Default_dt < BusinessData.Options.Company.OpeningDt Then
                    dtJournalDt.Value = BusinessData.Options.Company.OpeningDt
                ElseIf SystemData.Master.Default_dt > BusinessData.Options.Company.ClosingDt Then
                    dtJournalDt.Value = BusinessData.Options.Company.ClosingDt
                End If
                '----------------------------------------------------------------------------------------------
                cboCrAc.SelectedIndex = -1
                cboDrAc.SelectedIndex = -1
                lblDrAccAmt.Text = ""
                lblCrAccAmt.Text = ""
                ' A preset vendor becomes the debit account straight away. dtJournalDt_Validated
                ' then skips the account picker.
                If _myVendorID > 0 Then
                    cboDrAc.SelectedValue = _myVendorID
                End If
                Me.Refresh()
            End If
            ' This line sits outside the addmode check, so the voucher number stays read-only in
            ' both add and edit. Neither save handler sends voucher_id.
            txtVouNum.Enabled = False
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' The checks run in a fixed order, and only the first failure is reported. It shows a message,
    ''' moves focus to that field and cancels the save. The date range is inclusive: a date equal to
    ''' OpeningDt or ClosingDt passes. The amount check rejects only zero, so a negative amount goes
    ''' through.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim bSetEntry As Boolean = False
            If oLIB.isNullDate(dtJournalDt.Value) Then
                oLIB.Msg.Show("Date Blank", Me.Text, eMsgBtns.OK, eMsgIcon.Exclamation)
                bSetEntry = False
                dtJournalDt.Focus()
            ElseIf (dtJournalDt.Value < BusinessData.Options.Company.OpeningDt) Or (dtJournalDt.Value > BusinessData.Options.Company.ClosingDt) Then
                oLIB.Msg.Show("Date beyond date", Me.Text, eMsgBtns.OK, eMsgIcon.Exclamation)
                bSetEntry = False : dtJournalDt.Focus()
            ElseIf cboDrAc.SelectedIndex = -1 Then
                oLIB.Msg.Show("Dr A/C Blank", Me.Text, eMsgBtns.OK, eMsgIcon.Exclamation)
                bSetEntry = False : cboDrAc.Focus()
            ElseIf cboCrAc.SelectedIndex = -1 Then
                oLIB.Msg.Show("Cr A/C Blank", Me.Text, eMsgBtns.OK, eMsgIcon.Exclamation)
                bSetEntry = False : cboCrAc.Focus()
            ElseIf txtDrAmt.Value = 0 Then
                oLIB.Msg.Show("Amount Blank", Me.Text, eMsgBtns.OK, eMsgIcon.Exclamation)
                bSetEntry = False : txtDrAmt.Focus()
            Else
                bSetEntry = True
            End If
            ' The save goes ahead only when every check above passed and bSetEntry is True.
            e.Cancel = Not bSetEntry
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Inserts a new payment through usp_InsertJournal. The list from MkParam3Collection already
    ''' holds entries before the nine inputs are appended. After the call, entry 0 is read as a
    ''' SqlBoolean status and entry 2 as the message shown when the status is False.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            Dim newparamcol As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            ' The date goes as long-date text in the current culture, typed NVarChar, not as a
            ' date value.
            Dim param1 As SqlParameter = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim param2 As SqlParameter = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)
            Dim param3 As SqlParameter = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, cboDrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim param4 As SqlParameter = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim param5 As SqlParameter = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Value.ToString, ParameterDirection.Input)
            ' dr_side 1 and entryScreen 'Payment' match the navigator filter, so the new row
            ' belongs to the set this form lists.
            Dim param6 As SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            Dim param7 As SqlParameter = oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "Payment", ParameterDirection.Input)
            Dim param8 As SqlParameter = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
            Dim param9 As SqlParameter = oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "Payment", ParameterDirection.Input)
            newparamcol.Add(param1)
            newparamcol.Add(param2)
            newparamcol.Add(param3)
            newparamcol.Add(param4)
            newparamcol.Add(param5)
            newparamcol.Add(param6)
            newparamcol.Add(param7)
            newparamcol.Add(param8)
            newparamcol.Add(param9)
            oSQL.Paramertic.RunStored("usp_InsertJournal", newparamcol)
            ' On a False status the returned message is shown and the balances are left unchanged.
            ' Otherwise the balance labels are refreshed.
            If CType(newparamcol(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(newparamcol(2).Value.ToString)
            Else
                showBal()
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Edit needs both the EditAcPayment right and a current record. Either failure cancels before
    ''' edit mode starts.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.BeforeEdit
        If LocalUsrRole.EditAcPayment = False Then
            MessageBox.Show("You are not authorised to edit cashbook")
            e.Cancel = True
        Else
            Try
                If obs.Count = 0 Then
                    MessageBox.Show("No record")
                    e.Cancel = True
                End If
            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Updates the current entry through usp_UpdateJournal. The row is found by journalGUID from
    ''' obs.Current, not by hID. Voucher number and entryScreen are not sent, and the result is read
    ''' from entries 0 and 2 as in OnAddSave.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            Dim newparamcol As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            ' Taken from the bound row before saving, so the GUID is the one of the record that
            ' was being edited.
            Dim param1 As SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.VarChar, obs.Current("journalGUID").ToString, ParameterDirection.Input)
            Dim param2 As SqlParameter = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, cboDrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim param3 As SqlParameter = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim param4 As SqlParameter = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Value.ToString, ParameterDirection.Input)
            Dim param5 As SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.TinyInt, 1, ParameterDirection.Input)
            Dim param6 As SqlParameter = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
            Dim param7 As SqlParameter = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim param8 As SqlParameter = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)

            newparamcol.Add(param1)
            newparamcol.Add(param2)
            newparamcol.Add(param3)
            newparamcol.Add(param4)
            newparamcol.Add(param5)
            newparamcol.Add(param6)
            newparamcol.Add(param7)
            newparamcol.Add(param8)
            oSQL.Paramertic.RunStored("usp_UpdateJournal", newparamcol)
            If CType(newparamcol(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(newparamcol(2).Value.ToString)
            Else
                showBal()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Delete needs the DeleteAcPayment right and a current record, the same way edit does.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.BeforeDel
        If LocalUsrRole.DeleteAcPayment = False Then
            MessageBox.Show("You are not authorised to delete cashbook entry")
            e.Cancel = True
        Else
            Try
                If obs.Count = 0 Then
                    MessageBox.Show("No record")
                    e.Cancel = True
                End If
            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Asks for confirmation, then deletes the journal row by journalGUID. After that it refreshes
    ''' the balances, recomputes bill-wise dues for the debit account and removes orphaned bill-wise
    ''' rows. Those later steps run after either answer, and after No, lnIDINV is still 0 when
    ''' passed on.
    ''' </summary>
    Private Sub oAEM1_OnDel(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim lnIDINV As Integer = 0
            Dim MsgQuestion As String = "Want to delete this transsaction"
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            If oLIB.Msg.Show(MsgQuestion & "?", 2, eMsgBtns.YesNo, eMsgIcon.QUESTION) = eYesNoANS.YES Then
                ' Read before the delete, while the bound combo still shows the debit account of
                ' the entry being removed.
                lnIDINV = CInt(cboDrAc.SelectedValue)
                oSQL.Run.DeleteCommand("journal", oLIB.GetExpr("journalGUID", obs.Current("journalGUID").ToString))
            Else
                e.Cancel = True
            End If
            showBal()
            btnAdd.Select()
            ' Recomputes bill-wise dues for the debit account of the deleted entry, so its open
            ' balances reflect the removed payment.
            oACC1.MakeBillWiseDue(lnIDINV)
            lnIDINV = 0
            ' Removes BillWisePayments rows with null remarks whose journalGUID no longer exists
            ' in journal. These include allocations left behind by the delete above.
            oSQL.Run.NonQuery("DELETE From BillWisePayments Where remarks Is null And journalGUID Not In (Select journalGUID from journal)")
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Needs the PrintAcPayment right, a current record and a positive amount. The report receives
    ''' two zero totals and the text AmountToKD makes from dr_amt, filtered to this entry's hID.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        If LocalUsrRole.PrintAcPayment = False Then
            MessageBox.Show("You are not authorised to print receipt")
        Else
            Try
                If obs.Count > 0 Then
                    Dim vals As New ArrayList
                    If txtDrAmt.Value > 0 Then
                        Dim DrTotal As Decimal = 0
                        Dim CrTotal As Decimal = 0
                        vals.Add(DrTotal)
                        vals.Add(CrTotal)
                        Dim strItemAmount As String = ""
                        ' Rounds to oOPTION1.DecimalAmt places before conversion. With 2 places,
                        ' 1250.456 becomes 1250.46.
                        strItemAmount = oACC1.AmountToKD(Math.Round(obs.Current("dr_amt"), oOPTION1.DecimalAmt))
                        vals.Add(strItemAmount)
                        Dim CrystalAttrib As sCrystalAttribs
                        '------------------------------------------------------------------------
                        CrystalAttrib = New sCrystalAttribs : CrystalAttrib.SetDefault()
                        CrystalAttrib.WinTitle = "Payment Voucher"
                        CrystalAttrib.DisplayGroupTree = False
                        CrystalAttrib.ShowGroupTreeButton = False
                        ' The record selection formula limits PaymentVoucher.rpt to the
                        ' AccountsLedger row whose hID is the current entry's.
                        HisabSAP.Reports.Preview("PaymentVoucher.rpt", CrystalAttrib, "{AccountsLedger.hID} = " & obs.Current("hID").ToString, vals, Nothing)
                        '------------------------------------------------------------------------
                    Else
                        MessageBox.Show("No record")
                    End If
                    '------------------------------------------
                Else
                    MessageBox.Show("No record")
                End If
            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs after every move of the navigator. The balances are refreshed only after the form has
    ''' been shown. The grid is always reloaded for the new current row.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(e As CancelEventArgs) Handles RecNavigator1.AfterNavigation
        If IsShown = 1 Then
            showBal()
        End If
        Try
            If obs.Count > 0 Then
                ' Lists the bill-wise allocations linked to the current journal by journalGUID,
                ' sorted by date.
                DataGridView1.DataSource = oSQL.openQuery("select journal_dt AS 'Date',voucher_id AS 'Voucher No',GrossAmt AS 'Amount',entryScreen AS 'Referance',AdjAmount AS 'Adj. Amount' from BillWisePaymentList WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & " Order By Journal_dt")
            Else
                ' WHERE 1 = 0 returns no rows but keeps the same columns. The grid stays empty
                ' with its headings when there is no record.
                DataGridView1.DataSource = oSQL.openQuery("select journal_dt AS 'Date',voucher_id AS 'Voucher No',GrossAmt AS 'Amount',entryScreen AS 'Referance',AdjAmount AS 'Adj. Amount' from BillWisePaymentList WHERE 1 = 0")
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fetches NetBalance from Accbal for the accounts now selected in both combos and writes it to
    ''' the labels. A missing Accbal row counts as 0. With no current row or an empty DrAccID, no
    ''' query runs and the labels are rebuilt from the last stored values.
    ''' </summary>
    Private Sub showBal()
        Try
            If obs.Count > 0 Then
                ' The check reads DrAccID from the bound row, but the queries below take their ids
                ' from the combos' SelectedValue.
                If Len(obs.Current("DrAccID").ToString) > 0 And Len(obs.Current("DrAccID").ToString) > 0 Then
                    Dim newObjDr As Object = oSQL.Run.GetValue("SELECT NetBalance FROM Accbal WHERE accID = " & cboDrAc.SelectedValue.ToString)
                    Dim newObjCr As Object = oSQL.Run.GetValue("SELECT NetBalance FROM Accbal WHERE accID = " & cboCrAc.SelectedValue.ToString)
                    If IsNothing(newObjDr) Then
                        lnDrAccAmt = 0
                    Else
                        lnDrAccAmt = newObjDr
                    End If

                    If IsNothing(newObjCr) Then
                        lnCrAccAmt = 0
                    Else
                        lnCrAccAmt = newObjCr
                    End If
                End If
            End If
            '--------------------------------
            If lnDrAccAmt > 0 Then
                lblDrAccAmt.Text = Math.Abs(lnDrAccAmt).ToString("n2") & "  Dr."
            ElseIf lnDrAccAmt < 0 Then
                lblDrAccAmt.Text = Math.Abs(lnDrAccAmt).ToString("n2") & "  Cr."
            Else
                lblDrAccAmt.Text = ""
            End If
            '--------------------------------
            If lnCrAccAmt > 0 Then
                lblCrAccAmt.Text = Math.Abs(lnCrAccAmt).ToString("n2") & "  Dr."
            ElseIf lnCrAccAmt < 0 Then
                lblCrAccAmt.Text = Math.Abs(lnCrAccAmt).ToString("n2") & "  Cr."
            Else
                lblCrAccAmt.Text = ""
            End If
            '--------------------------------
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a searchable list of the entries the navigator currently shows. It reuses
    ''' TableParent.Filter, so an active btnFilter also narrows the search. The ID column has width
    ''' 0 and carries the hID.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFind.Click
        Try
            ZENVAREX.Dialogs.ListBrow.WindowSize = New System.Drawing.Size(950, 600)
            ZENVAREX.Dialogs.ListBrow.CaptionList = "Voucher,Date,Dr Ac,Cr Ac,Amount,ID"
            ZENVAREX.Dialogs.ListBrow.WidthList = "100,100,300,300,100,0"
            ZENVAREX.Dialogs.ListBrow.CloseSupportForFilteredBlank = True
            ZENVAREX.Dialogs.ListBrow.BinarySearch = True
            Dim cmd As String = "SELECT voucher_id,journal_dt,DrAccNm,CrAccNm,dr_amt,hID FROM AccountsLedger WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY journal_dt"
            Dim selectedID As Object = ZENVAREX.Dialogs.ListBrow.Show(cmd, "hID", "DrAccNm", "Journal List",, 3)
            If Not selectedID Is Nothing Then
                ' Nothing or a value of 0 or less means no row was picked, and the navigator stays
                ' where it is.
                If selectedID > 0 Then
                    With RecNavigator1
                        ' Moves the navigator to the chosen entry. This raises AfterNavigation,
                        ' which refreshes the grid and balances.
                        .GotoID(selectedID)
                    End With
                End If
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' F4 in either account combo opens frmHeadList modally with this form dimmed to 10% opacity.
    ''' Both lists are then reloaded. The current selections are saved first because setting a new
    ''' DataSource would reset them, and they are restored afterwards or cleared if none was made.
    ''' </summary>
    Private Sub cboCrAc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboCrAc.KeyDown, cboDrAc.KeyDown
        Try
            If e.KeyCode = Keys.F4 Then
                Dim selectedGroup As Integer = 0
                Dim selectedGroupDr As Integer = 0
                If cboDrAc.SelectedIndex >= 0 Then
                    ' SelectedValue is an Object holding the hID and is converted to Integer
                    ' implicitly. A blank combo is recorded as 0.
                    selectedGroupDr = cboDrAc.SelectedValue
                Else
                    selectedGroupDr = 0
                End If
                If cboCrAc.SelectedIndex >= 0 Then
                    selectedGroup = cboCrAc.SelectedValue
                Else
                    selectedGroup = 0
                End If
                Me.Opacity = 0.1
                Dim fit As New frmHeadList
                fit.ShowDialog() : fit.Dispose()
                Me.Opacity = 1
                With cboDrAc
                    .DisplayMember = "nm"
                    .ValueMember = "hID"
                    .DataSource = oSQL.openQuery("select nm,hID from AccountsList WHERE PrimaryLavelID NOT IN (27,17,28) ORDER BY nm")
                    If selectedGroupDr = 0 Then
                        .SelectedIndex = -1
                    Else
                        .SelectedValue = selectedGroupDr
                    End If
                End With
                '-------------------------------
                With cboCrAc
                    .DisplayMember = "nm"
                    .ValueMember = "hID"
                    .DataSource = oSQL.openQuery("select nm,hID from AccountsList WHERE PrimaryLavelID IN (27,17,28) ORDER BY nm")
                    If selectedGroup = 0 Then
                        .SelectedIndex = -1
                    Else
                        .SelectedValue = selectedGroup
                    End If
                End With
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' In add mode, leaving the date field picks the debit account. A preset vendor is used when
    ''' there is one. Otherwise the payable-accounts picker opens, and if it returns 0 or nothing
    ''' the whole add is cancelled. This runs each time the date control validates while adding, so
    ''' the picker can open again.
    ''' </summary>
    Private Sub dtJournalDt_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtJournalDt.Validated
        Try
            If oAEM1.addmode = True Then
                If _myVendorID > 0 Then
                    cboDrAc.SelectedValue = _myVendorID
                Else
                    Dim selectedGroupDr As Integer = 0
                    ' ShowAccountsList returns a String, converted here to Integer. A Nothing
                    ' result becomes 0 and leads to the cancel branch.
                    selectedGroupDr = ShowAccountsList()
                    If selectedGroupDr > 0 Then
                        cboDrAc.SelectedValue = selectedGroupDr
                        cboDrAc.Focus()
                    Else
                        oAEM1.PerformCancel()
                    End If
                End If
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Shows frmPayableAccountsList modally and reads myChoice after Close. On an exception it
    ''' reports the error and returns Nothing, which the caller treats as no choice.
    ''' </summary>
    Private Function ShowAccountsList() As String
        Try
            Dim newfrm As New frmPayableAccountsList
            newfrm.ShowDialog()
            newfrm.Close()
            Return newfrm.myChoice
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Refreshes the credit-account balance label after the user leaves the combo.
    ''' </summary>
    Private Sub cboCrAc_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles cboCrAc.Validated
        Try
            If cboCrAc.SelectedIndex = -1 Then
                lblCrAccAmt.Text = ""
            Else
                ' Fetches the selected account's NetBalance. A missing Accbal row counts as 0, and
                ' the formatting below matches showBal.
                Dim newObjCr As Object = oSQL.Run.GetValue("SELECT NetBalance FROM Accbal WHERE accID = " & cboCrAc.SelectedValue.ToString)
                If IsNothing(newObjCr) Then
                    lnCrAccAmt = 0
                Else
                    lnCrAccAmt = newObjCr
                End If
            End If
            '------------------------------------
            If lnCrAccAmt > 0 Then
                lblCrAccAmt.Text = Math.Abs(lnCrAccAmt).ToString("n2") & "  Dr."
            ElseIf lnCrAccAmt < 0 Then
                lblCrAccAmt.Text = Math.Abs(lnCrAccAmt).ToString("n2") & "  Cr."
            Else
                lblCrAccAmt.Text = ""
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Does the same as cboCrAc_Validated, but for the debit account and its label.
    ''' </summary>
    Private Sub cboDrAc_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles cboDrAc.Validated
        Try
            If cboDrAc.SelectedIndex = -1 Then
                lblDrAccAmt.Text = ""
            Else
                Dim newObjDr As Object = oSQL.Run.GetValue("SELECT NetBalance FROM Accbal WHERE accID = " & cboDrAc.SelectedValue.ToString)
                If IsNothing(newObjDr) Then
                    lnDrAccAmt = 0
                Else
                    lnDrAccAmt = newObjDr
                End If
            End If
            '------------------------------------
            If lnDrAccAmt > 0 Then
                lblDrAccAmt.Text = Math.Abs(lnDrAccAmt).ToString("n2") & "  Dr."
            ElseIf lnDrAccAmt < 0 Then
                lblDrAccAmt.Text = Math.Abs(lnDrAccAmt).ToString("n2") & "  Cr."
            Else
                lblDrAccAmt.Text = ""
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the same frmHeadList dialog as F4, but does not reload the account combos afterwards.
    ''' </summary>
    Private Sub btnAccountList_Click(sender As Object, e As EventArgs) Handles btnAccountList.Click
        Try
            Me.Opacity = 0.1
            Dim fit As New frmHeadList
            fit.ShowDialog() : fit.Dispose()
            Me.Opacity = 1
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Previews the ledger of the current entry's debit account for a chosen period. It needs the
    ''' PrintAcLedger right and a current row with DrAccID greater than 0.
    ''' </summary>
    Private Sub btnLedger_Click(sender As Object, e As EventArgs) Handles btnLedger.Click
        If LocalUsrRole.PrintAcLedger = False Then
            MessageBox.Show("You are not authorised to print A/c Ledger")
        Else
            If LocalUsrRole.PrintAcLedger = False Then
                MessageBox.Show("You are not authorised to print ledger")
            Else
                If obs.Count > 0 Then
                    If obs.Current("DrAccID") <= 0 Then
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
                Try
                    Dim dt1 As Date = oOPTION1.MyFromDt
                    Dim dt2 As Date = oOPTION1.MyToDt
                    ' dt1 and dt2 start from the stored period and are passed to the period
                    ' dialog. Whatever they hold afterwards is saved with SetMyPeriod and used as
                    ' the range.
                    ZENVAREX.DialogTo.Periodx(dt1, dt2, , , True)
                    oOPTION1.SetMyPeriod(dt1, dt2)
                    '--------------------------------------------------
                    Dim OpeningDrBal As Object = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE DrAccID = " & obs.Current("DrAccID").ToString & " AND journal_dt < " & oLIB.Dates.ToSaveSql(dt1))
                    ' SUM over no rows gives NULL, which converts to empty text. The length check
                    ' then leaves the total at 0 instead of failing the Decimal conversion. The
                    ' same pattern follows each query below.
                    Dim OpeningDrTotal As Decimal = 0 : If OpeningDrBal Is Nothing = False Then If OpeningDrBal.ToString.Length > 0 Then OpeningDrTotal = OpeningDrBal
                    '--------------------------------------------------
                    Dim PeriodDrBal As Object = oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & obs.Current("DrAccID").ToString & " AND dr_side=1 AND journal_dt < " & oLIB.Dates.ToSaveSql(dt1))
                    Dim PeriodDrTotal As Decimal = 0 : If PeriodDrBal Is Nothing = False Then If PeriodDrBal.ToString.Length > 0 Then PeriodDrTotal = PeriodDrBal
                    '--------------------------------------------------
                    Dim PeriodCrBal As Object = oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & obs.Current("DrAccID").ToString & " AND dr_side=0 AND journal_dt < " & oLIB.Dates.ToSaveSql(dt1))
                    Dim PeriodCrTotal As Decimal = 0 : If PeriodCrBal Is Nothing = False Then If PeriodCrBal.ToString.Length > 0 Then PeriodCrTotal = PeriodCrBal
                    '--------------------------------------------------
                    Dim ClosingDrBal As Object = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE DrAccID = " & obs.Current("DrAccID").ToString & " AND journal_dt <= " & oLIB.Dates.ToSaveSql(dt2))
                    Dim ClosingDrTotal As Decimal = 0 : If ClosingDrBal Is Nothing = False Then If ClosingDrBal.ToString.Length > 0 Then ClosingDrTotal = ClosingDrBal
                    '--------------------------------------------------
                    Dim PeriodDrBal2 As Object = oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & obs.Current("DrAccID").ToString & " AND dr_side=1 AND journal_dt <= " & oLIB.Dates.ToSaveSql(dt2))
                    Dim PeriodDrTotal2 As Decimal = 0 : If PeriodDrBal2 Is Nothing = False Then If PeriodDrBal2.ToString.Length > 0 Then PeriodDrTotal2 = PeriodDrBal2
                    '--------------------------------------------------
                    Dim PeriodCrBal2 As Object = oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & obs.Current("DrAccID").ToString & " AND dr_side=0 AND journal_dt <= " & oLIB.Dates.ToSaveSql(dt2))
                    Dim PeriodCrTotal2 As Decimal = 0 : If PeriodCrBal2 Is Nothing = False Then If PeriodCrBal2.ToString.Length > 0 Then PeriodCrTotal2 = PeriodCrBal2
                    '--------------------------------------------------
                    Dim vals As New ArrayList
                    ' Taken from the combo, which is bound to the same DrAccID the queries above
                    ' read from obs.Current.
                    Dim selectedAcc As Integer = cboDrAc.SelectedValue
                    Dim selectedAccNM As String = cboDrAc.Text
                    vals.Add(dt1)
                    vals.Add(dt2)
                    vals.Add(selectedAccNM)
                    Dim ident As Object = oSQL.Run.GetValue("SELECT identifier FROM acclist WHERE hID = " & obs.Current("DrAccID").ToString)
                    vals.Add(ident)
                    vals.Add(OpeningDrTotal)
                    vals.Add(ClosingDrTotal)
                    vals.Add(PeriodDrTotal2)
                    vals.Add(PeriodCrTotal2)
                    vals.Add(PeriodDrTotal)
                    vals.Add(PeriodCrTotal)
                    vals.Add(selectedAcc)
                    Dim CrystalAttrib As sCrystalAttribs
                    '------------------------------------------------------------------------
                    CrystalAttrib = New sCrystalAttribs : CrystalAttrib.SetDefault()
                    CrystalAttrib.WinTitle = "Accounts Books"
                    CrystalAttrib.DisplayGroupTree = False
                    CrystalAttrib.ShowGroupTreeButton = False
                    HisabSAP.Reports.Preview("RepoAccountsLedgerSummaryByVoucherID.rpt", CrystalAttrib, "", vals, Nothing)
                    Me.Focus()
                    '------------------------------------------------------------------------
                Catch ex As Exception
                    HisabError.clsCommon.ShowError(ex)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' The button caption holds the filter state. "Filter" narrows the navigator to payments for
    ''' the selected debit account, and the other caption restores the default filter. SetPARENT
    ''' reloads obs after each change.
    ''' </summary>
    Private Sub btnFilter_Click(sender As Object, e As EventArgs) Handles btnFilter.Click
        If btnFilter.Text = "Filter" Then
            btnFilter.Text = "Remove Filter"
            With RecNavigator1
                ' The selected debit account's hID is inserted into the filter, so a debit account
                ' has to be selected when filtering is turned on.
                .TableParent.Filter = "dr_side=1 AND DrAccID=" & cboDrAc.SelectedValue.ToString & " and entryScreen='Payment'"
                .SetPARENT(obs, "journal", "hID")
            End With
        Else
            btnFilter.Text = "Filter"
            With RecNavigator1
                .TableParent.Filter = "dr_side=1 and entryScreen='Payment'"
                .SetPARENT(obs, "journal", "hID")
            End With
        End If
    End Sub

    ''' <summary>
    ''' The right-click search differs from the left-click one only in the second field name passed,
    ''' voucher_id instead of DrAccNm.
    ''' </summary>
    Private Sub btnFind_MouseDown(sender As Object, e As MouseEventArgs) Handles btnFind.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ZENVAREX.Dialogs.ListBrow.WindowSize = New System.Drawing.Size(950, 600)
                ZENVAREX.Dialogs.ListBrow.CaptionList = "Voucher,Date,Dr Ac,Cr Ac,Amount,ID"
                ZENVAREX.Dialogs.ListBrow.WidthList = "100,100,300,300,100,0"
                ZENVAREX.Dialogs.ListBrow.CloseSupportForFilteredBlank = True
                ZENVAREX.Dialogs.ListBrow.BinarySearch = True
                Dim cmd As String = "SELECT voucher_id,journal_dt,DrAccNm,CrAccNm,dr_amt,hID FROM AccountsLedger WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY journal_dt"
                Dim selectedID As Object = ZENVAREX.Dialogs.ListBrow.Show(cmd, "hID", "voucher_id", "Journal List",, 3)
                If Not selectedID Is Nothing Then
                    If selectedID > 0 Then
                        With RecNavigator1
                            .GotoID(selectedID)
                        End With
                    End If
                End If
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' From this point, AfterNavigation also refreshes the balance labels.
    ''' </summary>
    Private Sub CashbookPaymentNew_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        IsShown = 1
    End Sub

    ''' <summary>
    ''' Opens the bill-wise adjustment dialog only while part of the payment is unadjusted. For
    ''' example, dr_amt 1000 with 600 already adjusted leaves 400, so the dialog opens. With 1000
    ''' adjusted the result is 0, and "Already Adjusted" is shown instead.
    ''' </summary>
    Private Sub btnBillWise_Click(sender As Object, e As EventArgs) Handles btnBillWise.Click
        Dim AdjAmount As Object = oSQL.Run.GetValue("SELECT SUM(AdjAmount) FROM BillWisePayments WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))
        Dim TotalPayment As Decimal = 0
        ' SUM returns DBNull when the journal has no bill-wise rows. The whole dr_amt then counts
        ' as unadjusted.
        If IsDBNull(AdjAmount) Then
            TotalPayment = obs.Current("dr_amt")
        Else
            TotalPayment = obs.Current("dr_amt") - AdjAmount
        End If
        If TotalPayment > 0 Then
            lnJournal_hID = obs.Current("hID")
            Dim frmPayList As New frmBillPaymentList
            ' The dialog gets the journal GUID, debit account and amount of the current entry as
            ' strings.
            frmPayList.myjournalGUID = obs.Current("journalGUID").ToString
            frmPayList.myVendorID = obs.Current("DrAccID").ToString
            frmPayList.myAmount = obs.Current("dr_amt").ToString
            frmPayList.ShowDialog()
            frmPayList.Dispose()
            With RecNavigator1
                ' Goes back to the saved hID after the dialog closes, so the same payment stays
                ' current and its grid is reloaded.
                .GotoID(lnJournal_hID)
            End With
        Else
            MessageBox.Show("Already Adjusted")
        End If
    End Sub

    ''' <summary>
    ''' A right-click on Print previews Cheque.rpt for the current entry. The report receives two
    ''' zero totals and the entry date as two-digit day, two-digit month and year, with no
    ''' separators.
    ''' </summary>
    Private Sub btnPrint_MouseDown(sender As Object, e As MouseEventArgs) Handles btnPrint.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Try
                If obs.Count > 0 Then
                    Dim vals As New ArrayList
                    Dim Iday, Imonth, Iyear As Integer
                    Dim strDate As String
                    strDate = ""
                    Iday = Microsoft.VisualBasic.DateAndTime.Day(CDate(obs.Current("journal_dt")))
                    Imonth = Month(CDate(obs.Current("journal_dt")))
                    Iyear = Year(CDate(obs.Current("journal_dt")))
                    ' Values below 10 get a leading "0". Day 7 of month 9 gives "0709", followed
                    ' by the year.
                    If Iday < 10 Then
                        strDate = strDate & "0" & Iday.ToString
                    Else
                        strDate = strDate & Iday.ToString
                    End If
                    If Imonth < 10 Then
                        strDate = strDate & "0" & Imonth.ToString
                    Else
                        strDate = strDate & Imonth.ToString
                    End If
                    strDate = strDate & Iyear.ToString
                    If txtDrAmt.Value > 0 Then
                        Dim DrTotal As Decimal = 0
                        Dim CrTotal As Decimal = 0
                        vals.Add(DrTotal)
                        vals.Add(CrTotal)
                        vals.Add(strDate)
                        Dim CrystalAttrib As sCrystalAttribs
                        '------------------------------------------------------------------------
                        CrystalAttrib = New sCrystalAttribs : CrystalAttrib.SetDefault()
                        CrystalAttrib.WinTitle = "Payment Voucher"
                        CrystalAttrib.DisplayGroupTree = False
                        CrystalAttrib.ShowGroupTreeButton = False
                        HisabSAP.Reports.Preview("Cheque.rpt", CrystalAttrib, "{AccountsLedger.hID} = " & obs.Current("hID").ToString, vals, Nothing)
                        '------------------------------------------------------------------------
                    Else
                        MessageBox.Show("No record")
                    End If
                    '------------------------------------------
                Else
                    MessageBox.Show("No record")
                End If
            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        End If
    End Sub
End Class
End Namespace
