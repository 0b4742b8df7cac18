' Runs a service-outward voucher screen. Header fields bind to obs, the journal row chosen by
' RecNavigator1. The detail fields bind to obs1, a journalDetails row, and the cess and tax boxes
' bind to obsTotal. Each navigation step reloads obs1, the item grid and obsTotal from the current
' journalGUID. oAEM1 raises the add, edit and delete events that drive the rest: BeforeSave
' validates, OnAddSave writes a new voucher through usp_AddPurchaseSale, and OnDel removes one
' through usp_DeleteJournal. Both stored-procedure calls report their outcome through the same
' parameter list they were given.
Imports HisabSys
Imports SQL = HisabSys.DataMaster.oSQL

Namespace HisabGST
Partial Public Class frmServiceProvide
    Inherits HisabSys.oFormBase


    ''' <summary>
    ''' Runs when the base form raises DE. It configures oAEM1, fills the three combo lists and
    ''' binds every input control, and only then asks the navigator to refresh. That order means the
    ''' first AfterNavigation already finds the controls bound.
    ''' </summary>
    Private Sub frmServiceProvide_DE() Handles Me.DE
        Try
            Me.CancelButton = btnExit
            With oAEM1
                .CancelByEsc = True
                .setTagInvert(btnLedger)
                .setTagInvert(btnCashbook)
                .setTagInvert(btnCustomer)
                .setTagInvert(btnFind)
                .setTagInvert(btnPrint)
                .setTagInvert(btnOpenDetails)
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
            End With
            Call UserPrevilage()


            ' WHERE 1 = 0 returns every journalDetails column but no rows. This gives obs1 a
            ' schema the detail controls can bind to before any journal is loaded.
            obs1.DataSource = SQL.openQuery("SELECT * FROM journalDetails WHERE 1 = 0")
            With cboCrAc
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' When SundryListType is on, the credit-account list covers four primary levels
                ' instead of two. Only rows with is_ledger below 2 that are not inactive appear,
                ' sorted by name.
                If oOPTION1.SundryListType = True Then
                    .DataSource = SQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=36 OR PrimaryLavelID=27 OR PrimaryLavelID=22) ORDER BY nm")
                Else
                    .DataSource = SQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=27) ORDER BY nm")
                End If
                ' Setting DataSource selects the first row, so the index is reset to -1
                ' afterwards. BeforeSave treats -1 as no credit account chosen.
                .SelectedIndex = -1
            End With
            With cboRoute
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = SQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=2 ORDER BY nm", eConnString.BussinessOrData)
                .SelectedIndex = -1
            End With

            With cboCostCentre
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = SQL.openQuery("select nm, hID, PrimaryLavelID from CostCentre ORDER BY nm", eConnString.BussinessOrData, -100)
                .SelectedIndex = -1
            End With
            ' Header fields bind to obs, detail fields to obs1 and the two tax totals to obsTotal.
            ' AfterNavigation only replaces the DataSource of obs1 and obsTotal, so these bindings
            ' stay in place across record changes.
            dtJournalDt.SetBind(obs, "journal_dt")
            txtVouNum.SetBind(obs, "voucher_id")
            txtDrAmt.SetBind(obs, "dr_amt")
            ' Binding through SelectedValue stores the chosen row's hID in CrAccID, not its
            ' displayed name.
            cboCrAc.SetBind(obs, "CrAccID", "SelectedValue")
            txtNarration.SetBind(obs, "journal_remarks")


            txtName.SetBind(obs1, "T1")
            txtAddress.SetBind(obs1, "T11")
            cboRoute.SetBind(obs1, "ID1")
            cboCostCentre.SetBind(obs1, "ID3")

            txtAddDescription.SetBind(obs1, "AddDescription")
            txtAddAmt.SetBind(obs1, "AddAmt")

            txtLessDescription.SetBind(obs1, "LessDescription")
            txtLessAmt.SetBind(obs1, "LessAmt")

            txtRoundOffAmt.SetBind(obs1, "RoundOffAmt")

            txtGrossSales.SetBind(obs1, "GrossAmt")

            txtCess.SetBind(obsTotal, "TotCess")
            txtVAT.SetBind(obsTotal, "TotTax")


            Me.RecNavigator1.DeRefresh()
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Restricts the navigator's parent table to rows with dr_side 0 and with entryScreen and
    ''' EntryType both 'ServiceOutward'. These are the same values OnAddSave writes, so vouchers
    ''' saved here show up in navigation.
    ''' </summary>
    Private Sub JournalEntry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            With RecNavigator1
                Call .SetConnString()
                .TableParent.Filter = "dr_side=0 AND entryScreen='ServiceOutward'  AND EntryType='ServiceOutward'"
                Call .SetPARENT(obs, "journal", "hID")
            End With

            ' The six captions and widths match, in order, the six aliased columns of the
            ' ServiceLedger query used in AfterNavigation and OnAddEdit.
            With DataGridView1.ColDisplay
                .CaptionList = "Item, Remarks, Quantity, Rate, Tax, Net Amount"
                .WidthList = "320,200,100,130,100,150"
            End With

            DataGridView1.Font = New Font(DataGridView1.Font.FontFamily, 12)
            DataGridView1.ColHeades.HeadersHeight = 30
            ' Quantity is found by name, while Rate, Tax and Net Amount are found by index 3, 4
            ' and 5; all get two decimals. The indexes hold only while the query keeps the order
            ' Item, Remarks, Quantity, Rate, Tax, Net Amount.
            DataGridView1.Columns("Quantity").DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(3).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(4).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(5).DefaultCellStyle.Format = "n2"
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' After each move, the detail row, item grid and totals are reloaded for the current
    ''' journalGUID. When obs is empty, each source gets an empty result of the same shape instead.
    ''' The bound controls then clear rather than keep the previous voucher's values.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try

            If obs.Count > 0 Then

                ' The GUID goes through oLIB.Strings.ToSave before it is joined into the SQL text.
                ' All three lookups for this record use the same conversion.
                obs1.DataSource = SQL.openQuery("SELECT * FROM journalDetails WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))

                DataGridView1.DataSource = SQL.openQuery("select nm AS 'Item',batch AS 'Remarks',qty AS 'Quantity',billrate AS 'Rate',taxAmt AS 'Tax',netAmt AS 'Net Amount' from ServiceLedger WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & " ORDER BY hID", eConnString.BussinessOrData)
                ' ItemTranGroupByJournalGUID supplies one totals row per journal. Its TotTax and
                ' TotCess columns fill the VAT and Cess boxes bound in DE.
                obsTotal.DataSource = SQL.openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))

            Else

                obs1.DataSource = SQL.openQuery("SELECT * FROM journalDetails WHERE 1 = 0")
                DataGridView1.DataSource = SQL.openQuery("select nm AS 'Item',batch AS 'Remarks',qty AS 'Quantity',billrate AS 'Rate',taxAmt AS 'Tax',netAmt AS 'Net Amount' from ServiceLedger WHERE 1 = 0", eConnString.BussinessOrData)
                obsTotal.DataSource = SQL.openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE 1 = 0 ")
            End If

        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try


    End Sub

    ''' <summary>
    ''' Cancels the delete when there is no current record. It also cancels when ItemTran still
    ''' holds any row for the current journalGUID. Example: a count of 3 sets Amount to 3, shows the
    ''' warning and sets e.Cancel; a count of 0 lets the delete go on to OnDel.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        Try
            Dim Amount As Integer

            If obs.Count > 0 Then
                Dim sQryChk As String = "SELECT COUNT(journalGUID) FROM ItemTran WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString)
                ' GetValue returns the count, which is stored in an Integer and compared with
                ' zero.
                Amount = SQL.Run.GetValue(sQryChk, eConnString.BussinessOrData)
                If Amount > 0 Then
                    oLIB.Msg.Show("Transaction present purchase delete not possible", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                    e.Cancel = True
                End If
            Else
                MessageBox.Show("No record")
                e.Cancel = True
            End If


        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' In add mode this clears the item grid and sets a default date, route and credit account. In
    ''' both add and edit it locks the amount fields and decides whether the route can be changed.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try

            If oAEM1.addmode = True Then

                DataGridView1.DataSource = SQL.openQuery("select nm AS 'Item',batch AS 'Remarks',qty AS 'Quantity',billrate AS 'Rate',taxAmt AS 'Tax',netAmt AS 'Net Amount' from ServiceLedger WHERE 1 = 0", eConnString.BussinessOrData)

                ' The default date is clamped into the company's opening-to-closing period. A
                ' Default_dt before OpeningDt becomes OpeningDt, one after ClosingDt becomes
                ' ClosingDt, and one inside the period is kept. This lets the range check in
                ' BeforeSave pass by default.
                If SystemData.Master.Default_dt >= (BusinessData.Options.Company.OpeningDt) And SystemData.Master.Default_dt <= (BusinessData.Options.Company.ClosingDt) Then
                    dtJournalDt.Value = SystemData.Master.Default_dt
                ElseIf SystemData.Master.Default_dt < (BusinessData.Options.Company.OpeningDt) Then
                    dtJournalDt.Value = (BusinessData.Options.Company.OpeningDt)
                ElseIf SystemData.Master.Default_dt > (BusinessData.Options.Company.ClosingDt) Then
                    dtJournalDt.Value = (BusinessData.Options.Company.ClosingDt)
                End If
                cboCrAc.SelectedIndex = -1
                ' New vouchers start on route value 77. OnAddSave applies the same value again if
                ' the route has been cleared.
                cboRoute.SelectedValue = 77

            End If
            ' The debit amount and gross sales boxes only show their bound values; the user cannot
            ' type into them in either mode.
            txtDrAmt.Enabled = False
            txtGrossSales.Enabled = False

            ' The route combo stays as it is only when ShowCustomerListByRoute is on. Otherwise it
            ' is disabled and keeps the default set above.
            If oOPTION1.ShowCustomerListByRoute = True Then
            Else
                cboRoute.Enabled = False
            End If
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The checks run in order: blank date, missing credit account, then date outside the company
    ''' period. The first failure shows a message, focuses the control and cancels the save. IsSave
    ''' becomes True only when all three checks pass. An exception leaves e.Cancel as it was.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim IsSave As Boolean = False
            If oLIB.isNullDate(dtJournalDt.Value) = True Then
                oLIB.Msg.Show("Date Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                IsSave = False : dtJournalDt.Focus()
            ElseIf cboCrAc.SelectedIndex = -1 Then
                oLIB.Msg.Show("Cr A/C Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                IsSave = False : cboCrAc.Focus()
            ElseIf dtJournalDt.Value < (BusinessData.Options.Company.OpeningDt) Or dtJournalDt.Value > (BusinessData.Options.Company.ClosingDt) Then
                oLIB.Msg.Show("Date beyond limit", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                IsSave = False : dtJournalDt.Focus()
            Else
                IsSave = True
            End If

            e.Cancel = Not (IsSave)
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an ordered parameter list from the form and passes it to usp_AddPurchaseSale. The
    ''' status and message entries of the same list are then read back.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            ' Repeats the route default so that @ID1 never gets an empty selection when the route
            ' combo was disabled or cleared.
            If cboRoute.SelectedIndex = -1 Then cboRoute.SelectedValue = 77
            Dim params As List(Of SqlClient.SqlParameter) = SQL.Paramertic.MkParam3Collection
            ' The date is sent as text in the current culture's long date format, typed NVarChar,
            ' not as a date value.
            Dim jDt As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)

            Dim vouNum As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@voucher_id", SqlDbType.VarChar, txtVouNum.Text, ParameterDirection.Input)
            Dim EntryTypeSQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "ServiceOutward", ParameterDirection.Input)
            Dim narrationSQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)


            ' The debit account is a fixed value. Only the credit account comes from the form, as
            ' the SelectedValue of cboCrAc, which BeforeSave has already checked.
            Dim DrAccIDSQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 47, ParameterDirection.Input)
            Dim CrAccIDSQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim drAmtSQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Text, ParameterDirection.Input)
            Dim dr_sideSQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim entryScreenSQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "ServiceOutward", ParameterDirection.Input)
            Dim isprintedSQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@isprinted", SqlDbType.Bit, 0, ParameterDirection.Input)

            ' Both descriptions are trimmed before sending; the other text fields are sent as
            ' typed.
            Dim AddDescriptionSQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@AddDescription", SqlDbType.Char, txtAddDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim LessDescriptionSQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@LessDescription", SqlDbType.Char, txtLessDescription.Text.ToString.Trim, ParameterDirection.Input)

            Dim create_userSQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)

            Dim AddAmtSQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, txtAddAmt.Value.ToString, ParameterDirection.Input)
            Dim LessAmtSQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, txtLessAmt.Value.ToString, ParameterDirection.Input)
            Dim RoundOffAmtSQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, txtRoundOffAmt.Value.ToString, ParameterDirection.Input)

            ' tax_amt is sent as 0 while cess comes from txtCess. The adjustment fields and T2,
            ' T3, D2, N2 and ID2 are sent empty, Nothing or zero.
            Dim taxAmtSQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, 0, ParameterDirection.Input)

            Dim ID1SQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@ID1", SqlDbType.Int, cboRoute.SelectedValue, ParameterDirection.Input)
            Dim T1SQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, txtName.Text, ParameterDirection.Input)
            Dim T11SQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@T11", SqlDbType.VarChar, txtAddress.Text, ParameterDirection.Input)
            Dim is_memoSQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)

            Dim AdjDescriptionSQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@AdjDescription", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim AdjAmtSQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@AdjAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim AdjReferanceSQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@AdjReferance", SqlDbType.Char, "", ParameterDirection.Input)

            Dim CessAmtSQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCess.Value.ToString, ParameterDirection.Input)

            Dim T2SQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@T2", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim T3SQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@T3", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim D2SQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@D2", SqlDbType.NVarChar, Nothing, ParameterDirection.Input)
            Dim N2SQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@N2", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim ID2SQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@ID2", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim ID3SQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)

            ' ID3 stays 0 when no cost centre is selected or when its value is below 1. Only a
            ' positive selected value is sent. The Nothing branch is empty on purpose and keeps
            ' the 0 created just above.
            If cboCostCentre.SelectedValue Is Nothing Then

            ElseIf cboCostCentre.SelectedValue < 1 Then
                ID3SQL = SQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)
            Else
                ID3SQL = SQL.Paramertic.MkParam("@ID3", SqlDbType.Int, cboCostCentre.SelectedValue, ParameterDirection.Input)
            End If

            ' The 31 parameters are added after the entries that MkParam3Collection already put in
            ' the list. That is why the indexes checked after the call point to those first
            ' entries, not to jDt or vouNum.
            params.Add(jDt)
            params.Add(vouNum)
            params.Add(EntryTypeSQL)
            params.Add(narrationSQL)
            params.Add(DrAccIDSQL)
            params.Add(CrAccIDSQL)
            params.Add(drAmtSQL)
            params.Add(dr_sideSQL)
            params.Add(entryScreenSQL)
            params.Add(isprintedSQL)
            params.Add(AddDescriptionSQL)
            params.Add(LessDescriptionSQL)
            params.Add(create_userSQL)
            params.Add(AddAmtSQL)
            params.Add(LessAmtSQL)
            params.Add(RoundOffAmtSQL)
            params.Add(taxAmtSQL)
            params.Add(ID1SQL)
            params.Add(T1SQL)
            params.Add(T11SQL)
            params.Add(is_memoSQL)
            params.Add(AdjDescriptionSQL)
            params.Add(AdjAmtSQL)
            params.Add(AdjReferanceSQL)
            params.Add(CessAmtSQL)
            params.Add(T2SQL)
            params.Add(T3SQL)
            params.Add(D2SQL)
            params.Add(N2SQL)
            params.Add(ID2SQL)
            params.Add(ID3SQL)

            SQL.Paramertic.RunStored("usp_AddPurchaseSale", eConnString.BussinessOrData, params)

            ' After the call, entry 0 is read as an SqlBoolean. When it is False, entry 2 is shown
            ' as the message.
            If CType(params(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(params(2).Value.ToString)
            End If
            ' Focus moves to btnOpenDetails after the save whether or not the procedure reported
            ' success.
            btnOpenDetails.Select()

        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Editing is refused with a message when the navigator has no current record.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        Try

            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            End If

        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Edit saves go entirely through EditSales; any exception is shown through ShowError.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            Call EditSales()
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Asks for a Yes/No confirmation, then calls usp_DeleteJournal with the current user and
    ''' journalGUID. The result is checked the same way as in OnAddSave: entry 0 of the list is the
    ''' status flag and entry 2 the message. Answering No skips the call.
    ''' </summary>
    Private Sub oAEM1_OnDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try

            Dim delM As String = "Want to delete this transsaction"
            ' The font size and fill colour are set on oLIB.Msg right before the confirmation is
            ' shown.
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            If oLIB.Msg.Show(delM & "?", Me.Text, oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question) = eYesNoANS.Yes Then
                Dim params As List(Of SqlClient.SqlParameter) = SQL.Paramertic.MkParam3Collection
                Dim create_userSQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
                Dim journalGUIDSQL As SqlClient.SqlParameter = SQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, obs.Current("journalGUID").ToString, ParameterDirection.Input)

                params.Add(create_userSQL)
                params.Add(journalGUIDSQL)
                SQL.Paramertic.RunStored("usp_DeleteJournal", eConnString.BussinessOrData, params)
                If CType(params(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                    MessageBox.Show(params(2).Value.ToString)
                End If
            End If

        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


End Class
End Namespace
