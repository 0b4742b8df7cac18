' Runs the purchase order entry screen: a header record bound to obs, with its line items shown in
' a read-only grid and edited in child dialogs. RecNavigator1 loads only PurchaseOrder headers
' with dr_side=1 and entryScreen 'PurchaseOrder', and the oAEM1 add, edit and delete events
' validate the input and then call the insert, edit and delete stored procedures. After
' frmPOTranWholesale or frmFillPO closes, the gross amount is summed again from
' PurchaseOrderDetails, the net amount is recomputed and the header is saved again through
' EditSavePurchaseOrder. strJournalGUID, lnJournal_hID and lnVoucherNo carry the current header
' between these handlers. Right-clicking Print e-mails the order, and a plain click prints it
' through a report preview.
Imports HisabSys
Imports HisabSys.oLIB
Imports HisabSys.DataMaster
Imports HisabSys.DataMaster.oSQL
Imports HisabSys.ZENVAREX
Imports HisabSys.BusinessData
Imports HisabSys.SystemData
Imports System.ComponentModel

Namespace HisabGST
Public Class frmPOMedicineWholesale

    ''' <summary>
    ''' Parent binding source for the header. Every control bound in the DE handler reads and writes
    ''' its current row, and the handlers read journalGUID, hID, CrAccID, voucher_no and journal_dt
    ''' from obs.Current.
    ''' </summary>
    Dim obs As New BindingSource
    Dim obsItemTran As New BindingSource
    Dim oACC1 As New oAccounts
    ''' <summary>
    ''' GUID of the header being saved. BeforeEdit and the details and fill buttons set it,
    ''' OnEditSave saves only when it has exactly 36 characters, and EditSavePurchaseOrder clears it
    ''' after each run.
    ''' </summary>
    Dim strJournalGUID As String = ""
    ''' <summary>
    ''' hID stored before the details dialog opens, so the navigator can return to the same header
    ''' after EditSavePurchaseOrder refreshes the list.
    ''' </summary>
    Dim lnJournal_hID As Integer = 0
    Dim lnVoucherNo As Integer = 0
    Dim obsReportItemLedger As New BindingSource

    ''' <summary>
    ''' Sets up the screen when the DE event fires: the add/edit/delete manager, the supplier list,
    ''' the order basis choices, the decimal places for amounts and the bindings to obs. It finishes
    ''' with a navigator refresh, so the bound controls show the first header.
    ''' </summary>
    Private Sub frmPOMedicineWholesale_DE() Handles Me.DE
        Try
            CancelButton = btnExit
            With oAEM1
                .setTagInvert(btnFind)
                .setTagInvert(btnPrint)
                .setTagInvert(btnOpenDetails)
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
            End With

            With cboCrAc
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' The supplier list holds only rows with is_ledger below 2, not inactive and in
                ' the two listed primary groups, sorted by name. lblVendor_DoubleClick reloads the
                ' same query, so the two copies have to be kept identical. Setting SelectedIndex
                ' to -1 leaves no supplier chosen.
                .DataSource = oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=36 OR PrimaryLavelID=27) ORDER BY nm", -100)
                .SelectedIndex = -1
            End With

            ' Whatever text the user picks here is sent as @OrderBasis, read from
            ' cboOrderBasis.Text.
            With cboOrderBasis
                .Items.Add("Auto")
                .Items.Add("Manual Selection")
                .Items.Add("Minimum Lavel")
                .Items.Add("Sales Basis")
                .Items.Add("Stock Sales Order")
            End With

            ' All five amount boxes take their decimal places from the company option, so gross,
            ' add, less, round-off and net all show the same precision.
            txtGrossAmount.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
            txtAddAmt.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
            txtLessAmt.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
            txtRoundOffAmt.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
            txtNetAmount.EntryNumber.DecimalLength = oOPTION1.DecimalAmt

            dtJournalDt.SetBind(obs, "journal_dt")
            txtVouNum.SetBind(obs, "voucher_id")
            ' Bound on SelectedValue, so CrAccID holds the account hID, not the name shown in the
            ' list.
            cboCrAc.SetBind(obs, "CrAccID", "SelectedValue")
            txtNarration.SetBind(obs, "journal_remarks")
            cboOrderBasis.SetBind(obs, "OrderBasis", "SelectedText")
            txtDays.SetBind(obs, "Salesbasis")
            txtAddDescription.SetBind(obs, "AddDescription")
            txtAddAmt.SetBind(obs, "AddAmt")
            txtLessDescription.SetBind(obs, "LessDescription")
            txtLessAmt.SetBind(obs, "LessAmt")
            txtRoundOffAmt.SetBind(obs, "RoundOffAmt")
            txtGrossAmount.SetBind(obs, "dr_amt")
            txtNetAmount.SetBind(obs, "netamount")
            RecNavigator1.DeRefresh()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Filters the navigator's parent table to dr_side=1 and entryScreen 'PurchaseOrder', the same
    ''' values the insert and edit procedures receive. SetPARENT then ties obs to the PurchaseOrder
    ''' rows, keyed by hID.
    ''' </summary>
    Private Sub frmPOMedicineWholesale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            With RecNavigator1
                .SetConnString()
                .TableParent.Filter = "dr_side=1 AND entryScreen='PurchaseOrder'"
                .SetPARENT(obs, "PurchaseOrder", "hID")
            End With
            ' The voucher number is never typed in: the insert sends an empty @voucher_id, and the
            ' edit sends back the value already shown.
            txtVouNum.Enabled = False

            With dgvPurchaseOrder.ColDisplay
                ' The eight captions match, in order, the columns of the detail query: nm, GST,
                ' billRate, qty, freeqty, AMOUNT, remarks and itemID. Width 0 hides itemID. The
                ' column formats below depend on this order.
                .CaptionList = "Item,GST%,Rate, Order,Free,Amount,Remarks,itemID"
                .WidthList = "270,80,80,80,80,100,250,0"
            End With
            dgvPurchaseOrder.Font = New Font(dgvPurchaseOrder.Font.FontFamily, 12)
            dgvPurchaseOrder.ColHeades.HeadersHeight = 30

            ' Sets the grid formats: GST with one decimal, rate with two, order and free
            ' quantities as whole numbers, and amount with two. For example, 12.5 shows as "12.5"
            ' and a quantity of 3 shows as "3".
            dgvPurchaseOrder.Columns(1).DefaultCellStyle.Format = "n1"
            dgvPurchaseOrder.Columns(2).DefaultCellStyle.Format = "n2"
            dgvPurchaseOrder.Columns(3).DefaultCellStyle.Format = "n0"
            dgvPurchaseOrder.Columns(4).DefaultCellStyle.Format = "n0"
            dgvPurchaseOrder.Columns(5).DefaultCellStyle.Format = "n2"
            ' The grid only displays lines; the lines themselves are changed in frmPOTranWholesale
            ' or frmFillPO.
            dgvPurchaseOrder.Enabled = False

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancels the delete when there is no current record, or when any PurchaseOrderDetails row
    ''' still carries this order's journalGUID. A header can therefore be removed only after all its
    ''' lines are gone.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        Try
            If obs.Count > 0 Then
                ' Counts the detail rows for the current GUID. Any count above zero, for example
                ' 1, sets e.Cancel and the delete stops.
                Dim lnID As Integer = oSQL.Run.GetValue("SELECT COUNT(journalGUID) FROM PurchaseOrderDetails WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), eConnString.BussinessOrData)
                If lnID > 0 Then
                    Dim lsmsg As String = "Transaction present purchase delete not possible"
                    Msg.Show(lsmsg, Me.Text, Msg.eMsgBtns.Ok, Msg.eMsgIcon.Information)
                    e.Cancel = True
                End If
            Else
                MessageBox.Show("No record")
                e.Cancel = True
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Cancels editing on an empty list. Otherwise it captures the GUID that OnEditSave needs to
    ''' save the changes, loads the stored basis text into the combo, and then selects "Manual
    ''' Selection", so the combo shows that choice while editing.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        Try
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            Else
                strJournalGUID = obs.Current("journalGUID").ToString
                cboOrderBasis.Text = obs.Current("OrderBasis").ToString
                cboOrderBasis.SelectedItem = "Manual Selection"
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Allows a save only when the journal date lies between the company opening and closing dates,
    ''' both inclusive. A date one day before the opening date shows a message, moves the focus to
    ''' the date box and cancels the save.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim lbRslt As Boolean = False
            If dtJournalDt.Value < BusinessData.Options.Company.OpeningDt Or dtJournalDt.Value > BusinessData.Options.Company.ClosingDt Then
                Msg.Show("Date beyond date", Me.Text, Msg.eMsgBtns.Ok, Msg.eMsgIcon.Information)
                lbRslt = False
                dtJournalDt.Focus()
            Else
                lbRslt = True
            End If
            e.Cancel = Not lbRslt
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' In add mode, puts the default date inside the company period and clears the supplier. A
    ''' default date inside the period is used as is, one before the opening date becomes the
    ''' opening date, and one after the closing date becomes the closing date.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.addmode Then
                If SystemData.Master.Default_dt >= BusinessData.Options.Company.OpeningDt And SystemData.Master.Default_dt <= BusinessData.Options.Company.ClosingDt Then
                    dtJournalDt.Value = SystemData.Master.Default_dt
                ElseIf SystemData.Master.Default_dt < BusinessData.Options.Company.OpeningDt Then
                    dtJournalDt.Value = BusinessData.Options.Company.OpeningDt
                ElseIf SystemData.Master.Default_dt > BusinessData.Options.Company.ClosingDt Then
                    dtJournalDt.Value = BusinessData.Options.Company.ClosingDt
                End If
                cboCrAc.SelectedIndex = -1
            End If

            ' In both modes, the voucher, gross and net boxes stay disabled: the voucher comes
            ' from the procedures, and gross and net are worked out from the detail lines.
            txtVouNum.Enabled = False
            txtGrossAmount.Enabled = False
            txtNetAmount.Enabled = False
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the input parameters from the form and runs usp_InsertPurchaseOrder. After the run,
    ''' lsp(0) is read as a SqlBoolean status and lsp(2) as its message, so the code relies on
    ''' MkParam3Collection placing those entries ahead of the inputs added here. A False status
    ''' shows the message.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            Dim lsp As List(Of SqlClient.SqlParameter)
            Dim sqlParamsv As SqlClient.SqlParameter
            Dim sqlParamsvR As SqlClient.SqlParameter
            Dim sqlParamsNP As SqlClient.SqlParameter
            Dim sqlParams4 As SqlClient.SqlParameter
            Dim sqlParamsCrID As SqlClient.SqlParameter
            Dim sqlParamsDRT As SqlClient.SqlParameter
            Dim sqlParamsr As SqlClient.SqlParameter
            Dim sqlParamss As SqlClient.SqlParameter
            Dim sqlParamAD As SqlClient.SqlParameter
            Dim sqlParamLD As SqlClient.SqlParameter
            Dim sqlParamAA As SqlClient.SqlParameter
            Dim sqlParamLA As SqlClient.SqlParameter

            Dim sqlParamRP As SqlClient.SqlParameter
            Dim sqlParamcu As SqlClient.SqlParameter
            Dim sqlParamOB As SqlClient.SqlParameter
            Dim sqlParamSB As SqlClient.SqlParameter


            lsp = oSQL.Paramertic.MkParam3Collection(100)
            ' The date is passed as text from ToLongDateString with an NVarChar type, not as a
            ' date value.
            sqlParamsv = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            ' A new order is sent with an empty voucher id, and the navigator later shows the
            ' voucher_id stored for it.
            sqlParamsvR = oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.VarChar, "", ParameterDirection.Input)
            sqlParamsNP = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)
            ' The debit account is always the constant 30, and the credit account is the selected
            ' supplier's hID.
            sqlParams4 = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 30, ParameterDirection.Input)
            sqlParamsCrID = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue, ParameterDirection.Input)
            sqlParamsDRT = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtGrossAmount.Text(), ParameterDirection.Input)
            ' dr_side 1 and entryScreen 'PurchaseOrder' match the navigator filter set in Load.
            ' Without them, a new header would not appear in the list.
            sqlParamsr = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            sqlParamss = oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "PurchaseOrder", ParameterDirection.Input)

            sqlParamAD = oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.Char, txtAddDescription.Text.ToString.Trim, ParameterDirection.Input)
            sqlParamLD = oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.Char, txtLessDescription.Text.ToString.Trim, ParameterDirection.Input)
            sqlParamAA = oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, txtAddAmt.Value.ToString, ParameterDirection.Input)
            sqlParamLA = oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, txtLessAmt.Value.ToString, ParameterDirection.Input)
            sqlParamRP = oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, txtRoundOffAmt.Value.ToString, ParameterDirection.Input)
            ' @create_user takes its value from oLIB.update_by.
            sqlParamcu = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
            sqlParamOB = oSQL.Paramertic.MkParam("@OrderBasis", SqlDbType.Char, cboOrderBasis.Text.Trim, ParameterDirection.Input)
            ' @Salesbasis takes the day count typed in txtDays.
            sqlParamSB = oSQL.Paramertic.MkParam("@Salesbasis", SqlDbType.Int, txtDays.Value.ToString, ParameterDirection.Input)


            lsp.Add(sqlParamsv)
            lsp.Add(sqlParamsvR)
            lsp.Add(sqlParamsNP)
            lsp.Add(sqlParams4)

            lsp.Add(sqlParamsCrID)
            lsp.Add(sqlParamsDRT)
            lsp.Add(sqlParamsr)
            lsp.Add(sqlParamss)
            lsp.Add(sqlParamAD)
            lsp.Add(sqlParamLD)
            lsp.Add(sqlParamAA)
            lsp.Add(sqlParamLA)
            lsp.Add(sqlParamRP)
            lsp.Add(sqlParamcu)
            lsp.Add(sqlParamOB)
            lsp.Add(sqlParamSB)

            oSQL.Paramertic.RunStored("usp_InsertPurchaseOrder", eConnString.BussinessOrData, lsp, -100)
            If CType(lsp(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(lsp(2).Value.ToString)
            Else
            End If

            ' Moves the focus to the details button, the next step for a new order.
            btnOpenDetails.Select()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves only when strJournalGUID has exactly 36 characters, the length of a hyphenated GUID
    ''' string (8+4+4+4+12 digits plus 4 hyphens). An empty value does nothing.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        If Len(strJournalGUID.ToString) = 36 Then
            EditSavePurchaseOrder(strJournalGUID)
        End If
    End Sub

    Private Sub EditSavePurchaseOrder(ByVal myjournalGUID As String)

        Try
            Dim lsv As String = ""
            Dim lsp As List(Of SqlClient.SqlParameter)
            Dim sqlParamsv As SqlClient.SqlParameter
            Dim sqlParamsvr As SqlClient.SqlParameter
            Dim sqlParamNP As SqlClient.SqlParameter
            Dim sqlParams4 As SqlClient.SqlParameter
            Dim sqlParamsCrID As SqlClient.SqlParameter
            Dim sqlParamsDRT As SqlClient.SqlParameter
            Dim sqlParamsr As SqlClient.SqlParameter
            Dim sqlParamss As SqlClient.SqlParameter

            Dim sqlParamAD As SqlClient.SqlParameter
            Dim sqlParamLD As SqlClient.SqlParameter
            Dim sqlParamAA As SqlClient.SqlParameter
            Dim sqlParamLA As SqlClient.SqlParameter
            Dim sqlParamRP As SqlClient.SqlParameter
            Dim sqlParamcu As SqlClient.SqlParameter
            Dim sqlParamOB As SqlClient.SqlParameter
            Dim sqlParamSB As SqlClient.SqlParameter

            Dim sqlParamhID As SqlClient.SqlParameter

            ' Uses the voucher shown on screen when there is one; otherwise uses lnVoucherNo,
            ' which the details or fill button stored from the current row.
            If txtVouNum.Text.ToString = "" Then
                lsv = lnVoucherNo.ToString
            Else
                lsv = txtVouNum.Text.ToString
            End If
            lsp = oSQL.Paramertic.MkParam3Collection(100)

            sqlParamsv = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            sqlParamsvr = oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.VarChar, lsv, ParameterDirection.Input)
            sqlParamNP = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)
            sqlParams4 = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 30, ParameterDirection.Input)
            sqlParamsCrID = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue, ParameterDirection.Input)
            ' dr_amt is read from the gross box text, which the details and fill handlers set just
            ' before this call.
            sqlParamsDRT = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtGrossAmount.Text(), ParameterDirection.Input)
            sqlParamsr = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            sqlParamss = oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "PurchaseOrder", ParameterDirection.Input)

            sqlParamAD = oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.Char, txtAddDescription.Text.ToString.Trim, ParameterDirection.Input)
            sqlParamLD = oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.Char, txtLessDescription.Text.ToString.Trim, ParameterDirection.Input)
            sqlParamAA = oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, txtAddAmt.Value.ToString, ParameterDirection.Input)
            sqlParamLA = oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, txtLessAmt.Value.ToString, ParameterDirection.Input)
            sqlParamRP = oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, txtRoundOffAmt.Value.ToString, ParameterDirection.Input)
            sqlParamcu = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
            sqlParamOB = oSQL.Paramertic.MkParam("@OrderBasis", SqlDbType.Char, cboOrderBasis.Text.Trim, ParameterDirection.Input)
            sqlParamSB = oSQL.Paramertic.MkParam("@Salesbasis", SqlDbType.Int, txtDays.Value.ToString, ParameterDirection.Input)


            sqlParamhID = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, myjournalGUID, ParameterDirection.Input)


            lsp.Add(sqlParamsv)
            lsp.Add(sqlParamsvr)
            lsp.Add(sqlParamNP)
            lsp.Add(sqlParams4)
            lsp.Add(sqlParamsCrID)
            lsp.Add(sqlParamsDRT)
            lsp.Add(sqlParamsr)
            lsp.Add(sqlParamss)
            lsp.Add(sqlParamAD)
            lsp.Add(sqlParamLD)
            lsp.Add(sqlParamAA)
            lsp.Add(sqlParamLA)
            lsp.Add(sqlParamRP)
            lsp.Add(sqlParamcu)
            lsp.Add(sqlParamOB)
            lsp.Add(sqlParamSB)
            lsp.Add(sqlParamhID)
            Try
                oSQL.Paramertic.RunStored("usp_EditPurchaseOrder", eConnString.BussinessOrData, lsp, -100)
            Catch ex As Exception

            End Try


            ' Same status check as the insert: when lsp(0) is False, the message in lsp(2) is
            ' shown.
            If CType(lsp(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(lsp(2).Value.ToString)
            Else
            End If
            ' Clears the GUID so that a later OnEditSave without a new BeforeEdit does not save
            ' again. The refresh then reloads the headers, and AfterNavigation reloads the grid.
            strJournalGUID = ""
            RecNavigator1.DeRefresh()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnDel(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim lsmsg As String = "Want to delete this transsaction"
            Msg.FontSize = 12
            Msg.FillColor = Color.FromArgb(214, 227, 250)
            If Msg.Show(lsmsg & "?", , Msg.eMsgBtns.YesNo, Msg.eMsgIcon.Question) = eYesNoANS.Yes Then
                Dim lsp As List(Of SqlClient.SqlParameter)
                Dim sqlParamcu As SqlClient.SqlParameter
                Dim sqlParamhID As SqlClient.SqlParameter

                lsp = oSQL.Paramertic.MkParam3Collection(100)
                sqlParamcu = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)

                sqlParamhID = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, obs.Current("journalGUID").ToString, ParameterDirection.Input)
                lsp.Add(sqlParamcu)
                lsp.Add(sqlParamhID)
                oSQL.Paramertic.RunStored("usp_DeletePurchaseOrder", eConnString.BussinessOrData, lsp, -100)
                If CType(lsp(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                    MessageBox.Show(lsp(2).Value.ToString)
                Else
                End If
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the vendor form, preloaded with the selected supplier when there is one. After the
    ''' form closes, it reloads the supplier list so changes appear, then selects the same hID
    ''' again, or nothing. The form's opacity is dropped to 0.1 while the dialog is open and set
    ''' back to 1 afterwards.
    ''' </summary>
    Private Sub lblVendor_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblVendor.DoubleClick
        Dim lnCurAccID As Integer = 0
        ' The current supplier id is stored before the list is reset, because replacing DataSource
        ' changes the selection.
        If cboCrAc.SelectedValue > 0 Then
            lnCurAccID = cboCrAc.SelectedValue
        Else
            lnCurAccID = 0
        End If
        Try
            Opacity = 0.1
            Dim ofrm As New frmVendor
            If cboCrAc.SelectedValue > 0 Then
                ofrm.myAccID = cboCrAc.SelectedValue
            End If
            ofrm.ShowDialog()
            ofrm.Dispose()
            ofrm = Nothing
            cboCrAc.DataSource = oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=36 OR PrimaryLavelID=27) ORDER BY nm", -100)
            If lnCurAccID = 0 Then
                cboCrAc.SelectedIndex = -1
            Else
                cboCrAc.SelectedValue = lnCurAccID
            End If
            Me.Opacity = 1
            Me.Activate()
            Me.Refresh()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid for the current header's journalGUID, in hID order. Each line's AMOUNT is
    ''' billRate*qty plus GST percent of it: rate 100, qty 5, GST 12 gives 500 + 500*12*0.01 = 560.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then
                dgvPurchaseOrder.DataSource = oSQL.openQuery("SELECT nm,GST,billRate,qty,freeqty,((billRate*qty)+(billRate*qty*GST*0.01)) AS AMOUNT,remarks,itemID from PurchaseOrderDetails WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & " ORDER BY hID", eConnString.BussinessOrData, -100)
                ' Net adds all four boxes. Less is added too, so it lowers the net only when
                ' entered as a negative value: gross 560, add 10, less -5 and round-off 0.4 give
                ' 565.4.
                txtNetAmount.Text = txtGrossAmount.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value
            Else
                ' With no header, WHERE 1 = 0 returns the column layout with no rows, so the grid
                ' keeps its formatted columns while showing nothing.
                dgvPurchaseOrder.DataSource = oSQL.openQuery("SELECT nm,GST,billRate,qty,freeqty,((billRate*qty)+(billRate*qty*GST*0.01)) AS AMOUNT,remarks,itemID from PurchaseOrderDetails WHERE 1 = 0", eConnString.BussinessOrData, -100)
                txtNetAmount.Text = 0
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a list from POsearch ordered by voucher, with the hID column hidden at width 0. A
    ''' returned id above zero moves the navigator to that header; zero or less leaves the current
    ''' record unchanged.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Try
            ZENVAREX.Dialogs.ListBrow.WindowSize = New Size(520, 500)
            ZENVAREX.Dialogs.ListBrow.CaptionList = "Voucher,Date,Name,ID"
            ZENVAREX.Dialogs.ListBrow.WidthList = "100,100,300,0"
            ZENVAREX.Dialogs.ListBrow.CloseSupportForFilteredBlank = True
            Dim lsSQL As String = "SELECT voucher_no,journal_dt,Nm,hID FROM POsearch ORDER BY voucher_no"
            Dim lsIDFieldname As String = "hID"
            Dim lsNMFieldname As String = "Nm"
            Dim myTitle As String = "Purchase Order List"
            Dim ls = ZENVAREX.Dialogs.ListBrow.Show(lsSQL, lsIDFieldname, lsNMFieldname, myTitle)
            If ls > 0 Then
                With RecNavigator1
                    .GotoID(ls)
                End With
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The right-click version runs the same list but passes voucher_no instead of Nm as the name
    ''' field given to ListBrow.Show.
    ''' </summary>
    Private Sub btnFind_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnFind.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ZENVAREX.Dialogs.ListBrow.WindowSize = New Size(520, 500)
                ZENVAREX.Dialogs.ListBrow.CaptionList = "Voucher,Date,Name,ID"
                ZENVAREX.Dialogs.ListBrow.WidthList = "100,100,300,0"
                ZENVAREX.Dialogs.ListBrow.CloseSupportForFilteredBlank = True
                Dim lsSQL As String = "SELECT voucher_no,journal_dt,Nm,hID FROM POsearch ORDER BY voucher_no"
                Dim lsIDFieldname As String = "hID"
                Dim lsNMFieldname As String = "voucher_no"
                Dim myTitle As String = "Purchase Order List"
                Dim ls = ZENVAREX.Dialogs.ListBrow.Show(lsSQL, lsIDFieldname, lsNMFieldname, myTitle)
                If ls > 0 Then
                    With RecNavigator1
                        .GotoID(ls)
                    End With
                End If
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when there is a current header with a supplier (CrAccID above 0). It stores the
    ''' header's hID, voucher and GUID, then opens frmPOTranWholesale modally with the GUID, hID and
    ''' vendor.
    ''' </summary>
    Private Sub btnOpenDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenDetails.Click

        If obs.Count > 0 Then
            If obs.Current("CrAccID") <= 0 Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        Try
            If obs.Count > 0 Then
                lnJournal_hID = obs.Current("hID")
                lnVoucherNo = obs.Current("voucher_no")
                strJournalGUID = obs.Current("journalGUID").ToString

                Opacity = 0.1
                Dim ofrm As New frmPOTranWholesale
                ofrm.Text = "Purchase Order Details :: " & cboCrAc.Text & " :: " & "Purchase Order No :: " & txtVouNum.Text
                ofrm.myJournalGUID = obs.Current("journalGUID").ToString
                ofrm.myJournalID = obs.Current("hID")
                ofrm.myVendorid = obs.Current("CrAccID")
                ofrm.ShowDialog()
                ofrm.Dispose()

                ' Sums the line amounts using the same formula as the grid: lines of 560 and 112
                ' give a gross of 672. An order with no lines gives NULL, whose text is empty, and
                ' that branch sets gross to 0 and shows an empty grid.
                Dim lsgrossAmount As Object = oSQL.Run.GetValue("SELECT sum((billRate*qty)+(billRate*qty*GST*0.01)) FROM PurchaseOrderDetails WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), eConnString.BussinessOrData)
                If Len(lsgrossAmount.ToString) > 0 Then
                    txtGrossAmount.Text = lsgrossAmount
                    dgvPurchaseOrder.DataSource = oSQL.openQuery("SELECT nm,GST,billRate,qty,freeqty,((billRate*qty)+(billRate*qty*GST*0.01)) AS AMOUNT,remarks,itemID from PurchaseOrderDetails WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & " ORDER BY hID", eConnString.BussinessOrData, -100)
                    txtNetAmount.Text = txtGrossAmount.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value
                Else
                    txtGrossAmount.Text = 0
                    txtNetAmount.Text = txtGrossAmount.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value
                    dgvPurchaseOrder.DataSource = oSQL.openQuery("SELECT nm,GST,billRate,qty,freeqty,((billRate*qty)+(billRate*qty*GST*0.01)) AS AMOUNT,remarks,itemID from PurchaseOrderDetails WHERE 1 = 0", eConnString.BussinessOrData, -100)
                End If

                ' Saves the header again with the new gross amount, then GotoID returns the
                ' navigator to the stored hID, because the refresh inside the save reloads the
                ' list.
                If Len(strJournalGUID.ToString) = 36 Then
                    EditSavePurchaseOrder(strJournalGUID)
                End If
                Opacity = 1
                With RecNavigator1
                    .GotoID(lnJournal_hID)
                End With

            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the focus to the add description box first. When no supplier is selected, it shows a
    ''' message and returns the focus to the combo. e.Cancel is never set, so validation itself is
    ''' not blocked.
    ''' </summary>
    Private Sub cboCrAc_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cboCrAc.Validating
        Try
            txtAddDescription.Select()
            Dim _sglGstNo As String = ""
            If cboCrAc.SelectedIndex = -1 Then
                MessageBox.Show("Select Supplier")
                cboCrAc.Select()
            Else
                _sglGstNo = cboCrAc.SelectedValue.ToString
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Prints only when the order has at least one detail line. It fetches the supplier name and
    ''' identifier, a reference line such as "Purchase Order No : 5  Order Date : dd/mm/yyyy"
    ''' (CONVERT style 103), and the remarks, then previews the report filtered on the order's
    ''' journalGUID.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try
            Dim prac As Integer = 0
            prac = oSQL.Run.GetCount("PurchaseOrderDetails", "hID", eConnString.BussinessOrData, "journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))

            If prac > 0 Then
                Dim str As New ArrayList
                Dim sCrystalAttrib As New sCrystalAttribs
                sCrystalAttrib.SetDefault()
                sCrystalAttrib.WinTitle = "Purchase Order"
                sCrystalAttrib.DisplayGroupTree = False
                sCrystalAttrib.ShowGroupTreeButton = False
                Dim myLedger As String = ""
                Dim myldgrCode As String = ""
                Dim myReferance As String = ""
                Dim myRemarks As String = ""
                Dim cmd As Object
                Dim cmdridvendor As Object
                Dim cmdremarks As Object
                ' A missing or empty value from the query leaves myReferance as an empty string.
                cmd = oSQL.Run.GetValue("SELECT 'Purchase Order No : ' + voucher_id + '  Order Date : '+ CONVERT(varchar(12), journal_dt, 103) AS REFERANCE FROM purchaseOrder WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))
                If Not cmd Is Nothing Then
                    If Len(cmd) > 0 Then
                        myReferance = cmd.ToString
                    End If
                End If
                ' The supplier is read back through CrAccID on the dr_side = 1 header, and its hID
                ' then gives both the name and the identifier from acclist.
                cmdridvendor = oSQL.Run.GetValue("SELECT CrAccID FROM PurchaseOrder WHERE dr_side = 1 AND journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))
                myLedger = oSQL.Run.GetValue("select nm from acclist where hID = " & cmdridvendor.ToString)
                myldgrCode = oSQL.Run.GetValue("select identifier from acclist where hID = " & cmdridvendor.ToString)

                cmdremarks = oSQL.Run.GetValue("SELECT journal_remarks FROM purchaseOrder WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))
                If Not cmdremarks Is Nothing Then
                    If Len(cmdremarks) > 0 Then
                        myRemarks = cmdremarks.ToString
                    End If
                End If

                ' The four strings are added in the order they are passed to Preview: ledger name,
                ' ledger code, reference, remarks.
                str.Add(myLedger)
                str.Add(myldgrCode)
                str.Add(myReferance)
                str.Add(myRemarks)

                ' BusinessType 1, 2 or 6 uses purchaseOrder.rpt; any other value uses
                ' purchaseOrderGeneral.rpt. Both receive the same selection formula and string
                ' list.
                If oOPTION1.BusinessType = 1 Or oOPTION1.BusinessType = 2 Or oOPTION1.BusinessType = 6 Then
                    HisabSAP.Reports.Preview("purchaseOrder.rpt", sCrystalAttrib, "{PurchaseOrderDetails.journalGUID} = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), str)
                Else
                    HisabSAP.Reports.Preview("purchaseOrderGeneral.rpt", sCrystalAttrib, "{PurchaseOrderDetails.journalGUID} = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), str)
                End If

            Else
                MessageBox.Show("No record")
                Exit Sub
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same guard and flow as the details button, but opens frmFillPO and also passes
    ''' the journal date. Afterwards it sums the gross again, updates net and the grid, and saves
    ''' the header when the GUID has 36 characters.
    ''' </summary>
    Private Sub BtnFill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFill.Click
        If obs.Count > 0 Then
            If obs.Current("CrAccID") <= 0 Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        If obs.Count > 0 Then
            If obs.Count > 0 Then
                lnJournal_hID = obs.Current("hID")
                lnVoucherNo = obs.Current("voucher_no")
                strJournalGUID = obs.Current("journalGUID").ToString
                Opacity = 0.1

                Dim ofrm As New frmFillPO
                ofrm.Text = "Fill Purchase Order Details :: " & cboCrAc.Text & " :: " & "Purchase Order No :: " & txtVouNum.Text
                ofrm.myJournalID = obs.Current("hID").ToString
                ofrm.myJournalGUID = obs.Current("journalGUID").ToString
                ofrm.myVendorID = obs.Current("CrAccID")
                ' frmFillPO also receives the order date from the current header.
                ofrm.myJournalDate = obs.Current("journal_dt")
                ofrm.ShowDialog()
                ofrm.Dispose()
                ' Same line-amount sum as the details button. A NULL sum from an order with no
                ' lines gives empty text and sets gross to 0.
                Dim lsgrossAmount As Object = oSQL.Run.GetValue("SELECT sum((billRate*qty)+(billRate*qty*gst*0.01)) FROM PurchaseOrderDetails WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), eConnString.BussinessOrData)
                If Len(lsgrossAmount.ToString) > 0 Then
                    txtGrossAmount.Text = lsgrossAmount
                    txtNetAmount.Text = txtGrossAmount.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value
                    dgvPurchaseOrder.DataSource = oSQL.openQuery("SELECT nm,GST,billRate,qty,freeqty,((billRate*qty)+(billRate*qty*GST*0.01)) AS AMOUNT,remarks,itemID from PurchaseOrderDetails WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & " ORDER BY hID", eConnString.BussinessOrData, -100)
                Else
                    txtGrossAmount.Text = 0
                    txtNetAmount.Text = txtGrossAmount.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value
                    dgvPurchaseOrder.DataSource = oSQL.openQuery("SELECT nm,GST,billRate,qty,freeqty,((billRate*qty)+(billRate*qty*GST*0.01)) AS AMOUNT,remarks,itemID from PurchaseOrderDetails WHERE 1 = 0", eConnString.BussinessOrData, -100)
                End If

                If Len(strJournalGUID.ToString) = 36 Then
                    EditSavePurchaseOrder(strJournalGUID)
                End If
                Opacity = 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' On right-click only, checks the LocalUsrRole.PrintSalesReturn flag, refreshes the navigator
    ''' and e-mails the current order by its journalGUID. Any exception stops the wait window, shows
    ''' an error and returns; a successful send stops the wait window and confirms the mail.
    ''' </summary>
    Private Sub btnPrint_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnPrint.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If LocalUsrRole.PrintSalesReturn = False Then
                MessageBox.Show("You are not authorised to e-mail bill")
                Exit Sub
            End If
            Try
                Try
                    RecNavigator1.DeRefresh()
                    MailToClient.clsMailToClient.MailPurchaseOrderByHisabGmail(obs.Current("journalGUID").ToString)
                Catch ex As Exception
                    WaitWind.Stop(Nothing)
                    MessageBox.Show("Error in sending mail.")
                    Me.Focus()
                    Exit Sub
                End Try
            Finally
            End Try
            WaitWind.Stop(Nothing)
            MessageBox.Show("Mail send successfully")
            Me.Focus()
        Else
        End If
    End Sub

End Class

End Namespace
