' Drives a master-detail screen for sales-return journals. RecNavigator1 binds journal header rows
' to obs, and each navigation reloads the journal's journalDetails row into obs1, its ItemLedger
' lines into the grid and its grouped totals into obsTotal. Adding, editing and deleting go
' through the oAEM1 mode events: the Before handlers check rights and blocking conditions, and the
' save handlers pass the form's values to usp_AddPurchaseSale or usp_EditPurchaseSale. Item lines
' are entered in a separate dialog opened by OpenDetails, after which header amounts are rebuilt
' from the item totals, rounded, and written back through EditSales. Printing picks a text-mode
' routine, a Windows routine or a Crystal report from the printer-type and credit-note options.
Imports System.ComponentModel
Imports HisabSys
Imports HisabSys.oAccounts
Imports System.Data
Imports System.Data.SqlClient
Imports HisabSys.oLIB
Imports HisabSys.oLIB.Msg
Imports HisabSys.oLIB.LIBString
Imports HisabSys.Controls.CboBox
Imports HisabSys.DataMaster
Imports HisabSys.SystemData
Imports HisabSys.BusinessData.Options
Imports HisabSys.ZENVAREX.Dialogs
Imports oMsg = HisabSys.oLIB.Msg
Imports ListMemCls = HisabSys.ZENVAREX.Memory
Namespace HisabGST
''' <summary>
''' Handles the base form's DE, Load and Shown events and the oAEM1 add/edit/save/delete events;
''' data access goes through oSQL queries and stored procedures.
''' </summary>
Public Class frmSalesReturnMedicineWholeSale
    Inherits HisabSys.oFormBase
    ''' <summary>
    ''' Current journal header row, bound to the journal table by RecNavigator1.SetPARENT; its
    ''' Current row supplies hID, journalGUID, CrAccID, voucher_no and is_memo to most handlers
    ''' below.
    ''' </summary>
    Dim obs As New BindingSource
    ''' <summary>
    ''' journalDetails row of the current journal (name T1, address T11, add/less/round-off amounts,
    ''' GrossAmt); it has no data source until AfterNavigation or Shown sets one.
    ''' </summary>
    Dim obs1 As New BindingSource
    ''' <summary>
    ''' Summed SignedAmt (as SalesAmt) and TaxAmt (as VAT) of the current journal's ItemLedger rows,
    ''' loaded when TotGross is positive.
    ''' </summary>
    Dim obsItemTran As New BindingSource
    ''' <summary>
    ''' Single REFERANCE column shown in lblAdjustedBill: either bill number and date text from
    ''' AdjustedReturn or an empty result that keeps the column for the binding.
    ''' </summary>
    Dim obsAdjustedBillRef As New BindingSource
    ''' <summary>
    ''' TotGross, TotTax and TotCess from ItemTranGroupByJournalGUID for the current journal; the
    ''' tax and cess boxes bind to it and OpenDetails reads it to rebuild the header amounts.
    ''' </summary>
    Dim obsTotal As New BindingSource
    ''' <summary>
    ''' Print lines from ItemLedgerForSaleReturnPrint, refilled before each text-mode or Windows
    ''' credit-note print.
    ''' </summary>
    Dim obsReportItemLedger As New BindingSource
    ''' <summary>
    ''' Company row whose add3, add4, dl_no and tin fields become parameters of the Crystal
    ''' sales-return invoice.
    ''' </summary>
    Dim obsCompany As New BindingSource
    Dim oACC1 As New oAccounts
    ''' <summary>
    ''' The GUID, hID and voucher number are captured by OpenDetails before the item dialog opens;
    ''' lnJournal_hID is used afterwards to return the navigator to the same journal.
    ''' </summary>
    Dim strhGUID As String = ""
    Dim strJournalGUID As String = ""
    Dim lnJournal_hID As Integer = 0
    Dim lnVoucherNo As Integer = 0

    ''' <summary>
    ''' Sets up buttons, the customer combo and all data bindings. The header fields bind to obs,
    ''' the footer fields to obs1, and tax and cess to obsTotal, all before RecNavigator1.DeRefresh
    ''' is called.
    ''' </summary>
    Private Sub frmSalesReturnMedicineWholeSale_DE() Handles Me.DE

        Try

            Me.CancelButton = btnExit
            With oAEM1
                .setTagInvert(btnFind)
                .setTagInvert(btnPrint)
                .setTagInvert(btnOpenDetails)
                .SaveButtonCaption = "&Save"

                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
            End With

            ' The buttons are enabled by the general sales rights. BeforeAdd, BeforeEdit,
            ' BeforeDel and btnFind_Click then check the separate sales-return rights as well.
            btnAdd.Enabled = LocalUsrRole.AddSales
            btnEdit.Enabled = LocalUsrRole.EditSales
            btnDelete.Enabled = LocalUsrRole.DeleteSales
            btnFind.Enabled = LocalUsrRole.FindSales
            With cboCrAc
                .DisplayMember = "nm"
                .ValueMember = "hID"

                ' Customer list: active ledger rows (is_ledger < 2) at primary level 35 or 27.
                ' lblVendor_DoubleClick runs the same query when it reloads the list, so change
                ' both together.
                .DataSource = oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=27) ORDER BY nm", -100)

                ' Starts with no customer selected. SelectedIndex -1 is the state that BeforeSave
                ' rejects.
                .SelectedIndex = -1
            End With

            ' WHERE 1=0 returns no rows but gives the binding source a REFERANCE column, so
            ' lblAdjustedBill can bind before any journal is loaded.
            obsAdjustedBillRef.DataSource = oSQL.openQuery("SELECT '' AS REFERANCE FROM AdjustedReturn WHERE 1=0", -100)
            dtJournalDt.SetBind(obs, "journal_dt", False)
            txtVouNum.SetBind(obs, "voucher_id", False)
            txtDrAmt.SetBind(obs, "dr_amt", False)
            ' Binds through SelectedValue, so the combo's ValueMember hID has to hold the same IDs
            ' stored in journal.CrAccID.
            cboCrAc.SetBind(obs, "CrAccID", "SelectedValue", False)
            txtNarration.SetBind(obs, "journal_remarks", False)
            ' Footer fields bind to obs1 (journalDetails) rather than obs, so they stay empty
            ' until a navigation or the Shown handler loads obs1.
            txtName.SetBind(obs1, "T1", False)
            txtAddress.SetBind(obs1, "T11", False)
            txtAddDescription.SetBind(obs1, "AddDescription", False)
            txtAddAmt.SetBind(obs1, "AddAmt", False)
            txtLessDescription.SetBind(obs1, "LessDescription", False)
            txtLessAmt.SetBind(obs1, "LessAmt", False)
            txtRoundOffAmt.SetBind(obs1, "RoundOffAmt", False)
            txtGrossSales.SetBind(obs1, "GrossAmt", False)
            ' is_memo is stored as the combo's SelectedIndex, so the item order in cboMemo defines
            ' the flag. Index 0 shows the adjusted-bill reference on navigation, and index 1 is
            ' the default for new entries.
            cboMemo.SetBind(obs, "is_memo", "SelectedIndex", False)
            lblAdjustedBill.SetBind(obsAdjustedBillRef, "REFERANCE", False)

            ' Tax and cess display the grouped item totals from obsTotal, not fields of the
            ' journal row.
            txtCess.SetBind(obsTotal, "TotCess", False)
            txtVAT.SetBind(obsTotal, "TotTax", False)
            RecNavigator1.DeRefresh()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Sets the navigator filter and the grid layout. If any sales return exists for _myCustomerID,
    ''' the navigator is limited to that customer; otherwise all sales returns are listed. For
    ''' example, at the default myCustomerID of 0, with no journal having CrAccID 0, the unfiltered
    ''' list is used.
    ''' </summary>
    Private Sub JournalEntry_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Try
            Dim CountJournal As Integer = 0


            ' The count of this customer's sales-return journals decides which of the two filters
            ' below is applied.
            CountJournal = CInt(oSQL.Run.GetValue("SELECT COUNT(CrAccID) FROM journal WHERE dr_side=1 AND entryScreen='SalesReturn'  AND EntryType='SalesReturn' AND CrAccID=" & _myCustomerID.ToString, eConnString.BussinessOrData))

            With RecNavigator1
                .SetConnString()
                If CountJournal > 0 Then
                    .TableParent.Filter = "dr_side=1 AND entryScreen='SalesReturn'  AND EntryType='SalesReturn' AND CrAccID=" & _myCustomerID.ToString
                Else
                    .TableParent.Filter = "dr_side=1 AND entryScreen='SalesReturn'  AND EntryType='SalesReturn'"
                End If
                ' Binds obs to the journal table keyed on hID under the filter just set;
                ' btnFilter_Click repeats this call whenever it changes the filter.
                .SetPARENT(obs, "journal", "hID")

            End With

            With DataGridView1


                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = True
                .RowHeades.HeadersWidth = 45
            End With

            With DataGridView1.ColDisplay

                ' Captions and widths are positional. They match the 12 columns of the ItemLedger
                ' query used in OnAddEdit, AfterNavigation and Shown, so adding a column means
                ' editing all of these.
                .CaptionList = "Item, Batch, Qty, Free,Tot Qty,Unit,MRP, Rate, Tax%,I. Dis%,T. Dis%,Amount"
                .WidthList = "210,100,50,50,80,80,70,70,60,70,70,80"

            End With

            With DataGridView1.ColHeades
                .ApplyCustom = True

                .FillColor.FillColor = Color.Pink
                .FillColor.FillColorA = Color.DarkGreen
                .FillColor.FillColorB = Color.Yellow
                .FillColor.FillColorC = Color.Firebrick

            End With

            DataGridView1.Font = New System.Drawing.Font(DataGridView1.Font.FontFamily, 12)
            DataGridView1.ColHeades.HeadersHeight = 30

            ' Formats by column index: 2 to 4 are quantities with one decimal, 6 and 7 are MRP and
            ' rate with two, 8 is tax% with three, 9 is item discount with two, 10 is trade
            ' discount with one, and 11 is the amount with two.
            DataGridView1.Columns(2).DefaultCellStyle.Format = "n1"
            DataGridView1.Columns(3).DefaultCellStyle.Format = "n1"
            DataGridView1.Columns(4).DefaultCellStyle.Format = "n1"
            DataGridView1.Columns(6).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(7).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(8).DefaultCellStyle.Format = "n3"
            DataGridView1.Columns(9).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(10).DefaultCellStyle.Format = "n1"
            DataGridView1.Columns(11).DefaultCellStyle.Format = "n2"
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' After any mode change, the fields that code computes are kept read-only. OpenDetails and
    ''' txtAddAmt_Validated fill amount, tax, cess and round-off. cboMemo is unlocked only through
    ''' lblFinalised_DoubleClick.
    ''' </summary>
    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange

        cboMemo.Enabled = False
        txtDrAmt.Enabled = False
        txtVAT.Enabled = False
        txtCess.Enabled = False
        txtRoundOffAmt.Enabled = False

    End Sub
    ''' <summary>
    ''' Refuses deletion without the sales-return delete right, when no record is current, or when
    ''' ItemTran still has rows for this journalGUID. Item lines therefore have to be cleared before
    ''' the header can go.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        If LocalUsrRole.DeleteSalesReturn = True Then
        Else
            MessageBox.Show("You are not authorised to delete sales return")
            e.Cancel = True
            Exit Sub
        End If
        Try
            If obs.Count > 0 Then
                Dim iCount As Integer
                ' The journalGUID is passed through oLIB.Strings.ToSave before it is concatenated
                ' into the query text.
                iCount = oSQL.Run.GetValue("SELECT COUNT(journalGUID) FROM ItemTran WHERE journalGUID = " & oLIB.Strings.ToSave((obs.Current("journalGUID").ToString)), eConnString.BussinessOrData)

                If iCount > 0 Then
                    HisabSys.oLIB.Msg.Show("Transaction present purchase delete not possible", Me.Text, HisabSys.oLIB.Msg.eMsgBtns.OK, HisabSys.oLIB.Msg.eMsgIcon.Information)
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                MessageBox.Show("No record")
                e.Cancel = True
                Exit Sub
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub
    ''' <summary>
    ''' In add mode, clears the adjusted-bill label, gives the grid an empty result with the
    ''' ItemLedger column set, places the date inside the company period, sets memo index 1 and
    ''' clears the customer. In add and edit mode, the voucher, amount and gross boxes are disabled.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit

        Try
            If oAEM1.addmode Then
                lblAdjustedBill.Text = ""
                DataGridView1.DataSource = oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',qty AS qty,freeqty AS free,totqty AS 'Tot Qty',UnitSymbol,mrpall AS MRP,billRate AS 'Rate',taxPercent AS 'Tax%',idiscPercent,TradeDiscPercent,netAmt AS 'Net Amount' from ItemLedger WHERE 1 = 0", eConnString.BussinessOrData, -100)
                ' The default date is clamped to the financial period: a date before OpeningDt
                ' becomes OpeningDt, a date after ClosingDt becomes ClosingDt, and a date in
                ' between is kept.
                If (Master.Default_dt >= Company.OpeningDt) And (Master.Default_dt <= Company.ClosingDt) Then
                    dtJournalDt.Value = Master.Default_dt
                ElseIf (Master.Default_dt < Company.OpeningDt) Then
                    dtJournalDt.Value = Company.OpeningDt
                ElseIf (Master.Default_dt > Company.ClosingDt) Then
                    dtJournalDt.Value = Company.ClosingDt
                End If

                cboMemo.SelectedIndex = 1

                cboCrAc.SelectedIndex = -1

            End If

            txtVouNum.Enabled = False
            txtDrAmt.Enabled = False
            txtGrossSales.Enabled = False
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Validates in order: date present, customer chosen, date within the company period. The first
    ''' failing check shows its message, focuses its field and cancels the save through e.Cancel.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim ibOperationStatus As Boolean = False
            If oLIB.isNullDate(dtJournalDt.Value) Then

                oMsg.Show("Date Blank", Me.Text, oMsg.eMsgBtns.OK, oMsg.eMsgIcon.Information)
                ibOperationStatus = False

                dtJournalDt.Focus()

            ElseIf cboCrAc.SelectedIndex = -1 Then
                oMsg.Show("Cr A/C Blank", Me.Text, oMsg.eMsgBtns.OK, oMsg.eMsgIcon.Information)
                ibOperationStatus = False

                cboCrAc.Focus()

            ElseIf (dtJournalDt.Value < Company.OpeningDt) Or (dtJournalDt.Value > Company.ClosingDt) Then
                oMsg.Show("Date beyond limit", Me.Text, oMsg.eMsgBtns.OK, oMsg.eMsgIcon.Information)
                ibOperationStatus = False
                dtJournalDt.Focus()
            Else
                ibOperationStatus = True
            End If
            e.Cancel = Not ibOperationStatus
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Saves a new header through usp_AddPurchaseSale. entryScreen and EntryType are 'SalesReturn'
    ''' and dr_side is 1, the same values the navigator and Find filters select on, so changing them
    ''' would leave new rows out of this screen.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            ' After the call, param(0) is read as a SqlBoolean success flag and param(2) as a
            ' message. The inputs added below follow whatever entries this collection is created
            ' with.
            Dim param As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)

            ' The date is sent as long-date text in an NVarChar parameter; EditSales sends the
            ' same string typed as DateTime.
            Dim sqlParam1 As SqlParameter = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim sqlParam2 As SqlParameter = oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.VarChar, txtVouNum.Text.ToString.Trim, ParameterDirection.Input)
            Dim sqlParameterEntryType As SqlParameter = oSQL.Paramertic.MkParam("@EntryType", SqlDbType.NVarChar, "SalesReturn", ParameterDirection.Input)
            Dim sqlParam5 As SqlParameter = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)
            ' The debit account is fixed at 29 and the customer from cboCrAc is the credit side;
            ' EditSales uses the same 29.
            Dim sqlParam6 As SqlParameter = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 29, ParameterDirection.Input)
            Dim sqlParam7 As SqlParameter = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue, ParameterDirection.Input)
            ' On a new entry txtDrAmt has not yet been filled from item lines. OpenDetails later
            ' sets it from the item totals and saves again through EditSales.
            Dim sqlParam8 As SqlParameter = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Text, ParameterDirection.Input)
            Dim sqlParam9 As SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            Dim sqlParameterEntryScreen As SqlParameter = oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "SalesReturn", ParameterDirection.Input)
            Dim sqlParameterisprinted As SqlParameter = oSQL.Paramertic.MkParam("@isprinted", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim sqlParam10 As SqlParameter = oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.Char, txtAddDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim sqlParam11 As SqlParameter = oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.Char, txtLessDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim sqlparam3 As SqlParameter = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, update_by.ToString, ParameterDirection.Input)
            Dim sqlparam4 As SqlParameter = oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, txtAddAmt.Value.ToString, ParameterDirection.Input)
            Dim sqlParam15 As SqlParameter = oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, txtLessAmt.Value.ToString, ParameterDirection.Input)
            Dim sqlParam12 As SqlParameter = oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, txtRoundOffAmt.Value.ToString, ParameterDirection.Input)
            Dim sqlParam13 As SqlParameter = oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, txtVAT.Value.ToString, ParameterDirection.Input)
            ' ID1 to ID3, T2, T3, D2, N2 and the Adj fields carry no form data and are sent as
            ' zero or empty strings.
            Dim sqlParam16 As SqlParameter = oSQL.Paramertic.MkParam("@ID1", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim sqlParam17 As SqlParameter = oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, txtName.Text, ParameterDirection.Input)
            Dim sqlParam18 As SqlParameter = oSQL.Paramertic.MkParam("@T11", SqlDbType.VarChar, txtAddress.Text, ParameterDirection.Input)
            ' The memo combo's SelectedIndex is sent directly into the is_memo bit.
            Dim sqlParam19 As SqlParameter = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, cboMemo.SelectedIndex, ParameterDirection.Input)
            Dim sqlParam20 As SqlParameter = oSQL.Paramertic.MkParam("@AdjDescription", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim sqlParam21 As SqlParameter = oSQL.Paramertic.MkParam("@AdjAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sqlParam22 As SqlParameter = oSQL.Paramertic.MkParam("@AdjReferance", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim sqlParam23 As SqlParameter = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCess.Value.ToString, ParameterDirection.Input)
            Dim sqlParam24 As SqlParameter = oSQL.Paramertic.MkParam("@T2", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim sqlParam25 As SqlParameter = oSQL.Paramertic.MkParam("@T3", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim sqlParam26 As SqlParameter = oSQL.Paramertic.MkParam("@D2", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim sqlParam27 As SqlParameter = oSQL.Paramertic.MkParam("@N2", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim sqlParam30 As SqlParameter = oSQL.Paramertic.MkParam("@ID2", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim sqlParam31 As SqlParameter = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)
            param.Add(sqlParam1)
            param.Add(sqlParam2)
            param.Add(sqlParameterEntryType)
            param.Add(sqlParam5)
            param.Add(sqlParam6)
            param.Add(sqlParam7)
            param.Add(sqlParam8)
            param.Add(sqlParam9)
            param.Add(sqlParameterEntryScreen)
            param.Add(sqlParameterisprinted)
            param.Add(sqlParam10)
            param.Add(sqlParam11)
            param.Add(sqlparam3)
            param.Add(sqlparam4)
            param.Add(sqlParam15)
            param.Add(sqlParam12)
            param.Add(sqlParam13)
            param.Add(sqlParam16)
            param.Add(sqlParam17)
            param.Add(sqlParam18)
            param.Add(sqlParam19)
            param.Add(sqlParam20)
            param.Add(sqlParam21)
            param.Add(sqlParam22)
            param.Add(sqlParam23)
            param.Add(sqlParam24)
            param.Add(sqlParam25)
            param.Add(sqlParam26)
            param.Add(sqlParam27)
            param.Add(sqlParam30)
            param.Add(sqlParam31)

            oSQL.Paramertic.RunStored("usp_AddPurchaseSale", eConnString.BussinessOrData, param, -100)

            ' A False flag in param(0) means the procedure reported a failure, and its text from
            ' param(2) is shown; success shows nothing.
            If CType(param(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(param(2).Value.ToString)
            Else

            End If
            ' Moves focus to btnOpenDetails so item lines can be entered next.
            btnOpenDetails.Select()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Requires the sales-return edit right and a current record. It refuses when IsValuePresent
    ''' finds this journal's GUID in journalDetails.AdjReferance, the same test btnOpenDetails_Click
    ''' makes.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        If LocalUsrRole.EditSalesReturn = True Then
        Else
            MessageBox.Show("You are not authorised to edit sales return")
            e.Cancel = True
            Exit Sub
        End If
        Try
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
                Exit Sub
            End If
            If oSQL.Run.IsValuePresent("journalDetails", "AdjReferance", obs.Current("JournalGUID").ToString) Then
                MessageBox.Show("Already adjusted edit not possible")
                e.Cancel = True
                Exit Sub
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Edit saves go straight to EditSales. EditSales handles its own errors, so e.Cancel is not
    ''' set here.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        EditSales()
    End Sub

    Private Sub btnExit_Click(sender As Object, e As System.EventArgs) Handles btnExit.Click
        Me.Close()

    End Sub


    ''' <summary>
    ''' Asks for confirmation, then calls usp_DeleteJournal with the editing user and the current
    ''' journalGUID; answering No leaves the record untouched. BeforeDel has already stopped the
    ''' delete if ItemTran rows exist.
    ''' </summary>
    Private Sub oAEM1_OnDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try

            Dim sMsg As String = "Want to delete this transsaction"
            oMsg.FontSize = 12
            oMsg.FillColor = System.Drawing.Color.FromArgb(214, 227, 250)

            ' The second argument is the message-box title, set here to CStr(2) where the other
            ' prompts pass Me.Text.
            If oMsg.Show(sMsg & "?", CStr(2), HisabSys.oLIB.Msg.eMsgBtns.YesNo, HisabSys.oLIB.Msg.eMsgIcon.Question) = HisabSys.eYesNoANS.YES Then

                Dim param As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)

                Dim sqlparam3 As SqlParameter = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, update_by.ToString, ParameterDirection.Input)
                Dim sqlParam30 As SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, obs.Current("journalGUID").ToString, ParameterDirection.Input)

                param.Add(sqlparam3)
                param.Add(sqlParam30)

                oSQL.Paramertic.RunStored("usp_DeleteJournal", eConnString.BussinessOrData, param, -100)

                If CType(param(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                    MessageBox.Show(param(2).Value.ToString)
                Else

                End If
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Right-click on Print opens the Crystal CreditNoteWholeSale report for the current journal,
    ''' whatever the printer options are. It still needs the print right and a current record.
    ''' </summary>
    Private Sub btnPrint_MouseDown(sender As Object, e As MouseEventArgs) Handles btnPrint.MouseDown
        If e.Button = MouseButtons.Right Then
            If LocalUsrRole.PrintSalesReturn = True Then
            Else
                MessageBox.Show("You are not authorised to print sales return")
                Exit Sub
            End If
            Try

                If obs.Count > 0 Then
                    Dim Pn As New ArrayList
                    Dim aa As Decimal = Val(txtGrossSales.Value)
                    If aa.ToString.Length > 0 Then
                        Dim rpt As New sCrystalAttribs
                        rpt.SetDefault()
                        rpt.WinTitle = "Credit Note"
                        rpt.DisplayGroupTree = False
                        rpt.ShowGroupTreeButton = False
                        ' The selection formula limits the report to the current row's
                        ' journal.hID; Pn is passed empty.
                        HisabSAP.Reports.Preview("CreditNoteWholeSale.rpt", rpt, "{journal.hID} = " & obs.Current("hID").ToString, Pn, Nothing)
                    Else
                        MessageBox.Show("No record")
                        Exit Sub
                    End If

                Else
                    MessageBox.Show("No record")
                    Exit Sub
                End If

            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Chooses the output from oOPTION1.PrinterType and oOPTION1.CrNote. DMP80 with CrNote1 or
    ''' CrNote2 uses the DOS routines. Laser with CrNote1, 2 or 4 uses the WIN SaleReturn routines.
    ''' Laser with CrNote3 previews SalesReturnInvoice.rpt. Any other combination prints nothing.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As System.EventArgs) Handles btnPrint.Click
        If LocalUsrRole.PrintSalesReturn = True Then
        Else
            MessageBox.Show("You are not authorised to print sales return")
            Exit Sub
        End If
        Try

            If obs.Count > 0 Then
                Dim Pn As New ArrayList
                Dim aa As Decimal = Val(txtGrossSales.Value)
                If aa.ToString.Length > 0 Then
                    If oOPTION1.PrinterType.Trim = "DMP80" And oOPTION1.CrNote.Trim = "CrNote1" Then
                        Dim oReports As New oReports.DOS
                        ' The print lines are reloaded in each branch before printing. The two
                        ' DMP80 routines also receive the adjusted-bill text from lblAdjustedBill;
                        ' the Laser routines do not.
                        obsReportItemLedger.DataSource = oSQL.openQuery("select * from ItemLedgerForSaleReturnPrint WHERE journalGUID = " & oLIB.Strings.ToSave((obs.Current("journalGUID").ToString)) & " ORDER BY hID", eConnString.BussinessOrData, -100)
                        oReports.CrNote1(obs.Current("journalGUID").ToString, obs, obs1, obsReportItemLedger, lblAdjustedBill.Text)
                    ElseIf oOPTION1.PrinterType.Trim = "DMP80" And oOPTION1.CrNote.Trim = "CrNote2" Then
                        Dim oReports As New oReports.DOS
                        obsReportItemLedger.DataSource = oSQL.openQuery("select * from ItemLedgerForSaleReturnPrint WHERE journalGUID = " & oLIB.Strings.ToSave((obs.Current("journalGUID").ToString)) & " ORDER BY hID", eConnString.BussinessOrData, -100)
                        oReports.CrNote2(obs.Current("journalGUID").ToString, obs, obs1, obsReportItemLedger, lblAdjustedBill.Text)
                    ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.CrNote.Trim = "CrNote1" Then
                        Dim oReports As New oReports.WIN
                        obsReportItemLedger.DataSource = oSQL.openQuery("select * from ItemLedgerForSaleReturnPrint WHERE journalGUID = " & oLIB.Strings.ToSave((obs.Current("journalGUID").ToString)) & " ORDER BY hID", eConnString.BussinessOrData, -100)
                        ' The Laser routine is skipped when the journal has no print lines.
                        If obsReportItemLedger.Count > 0 Then
                            oReports.SaleReturn1(obs.Current("journalGUID").ToString, obs, obs1, obsReportItemLedger)
                        End If
                    ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.CrNote.Trim = "CrNote2" Then
                        Dim oReports As New oReports.WIN
                        obsReportItemLedger.DataSource = oSQL.openQuery("select * from ItemLedgerForSaleReturnPrint WHERE journalGUID = " & oLIB.Strings.ToSave((obs.Current("journalGUID").ToString)) & " ORDER BY hID", eConnString.BussinessOrData, -100)
                        If obsReportItemLedger.Count > 0 Then
                            oReports.SaleReturn2(obs.Current("journalGUID").ToString, obs, obs1, obsReportItemLedger)
                        End If
                    ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.CrNote.Trim = "CrNote4" Then
                        Dim oReports As New oReports.WIN
                        obsReportItemLedger.DataSource = oSQL.openQuery("select * from ItemLedgerForSaleReturnPrint WHERE journalGUID = " & oLIB.Strings.ToSave((obs.Current("journalGUID").ToString)) & " ORDER BY hID", eConnString.BussinessOrData, -100)
                        If obsReportItemLedger.Count > 0 Then
                            oReports.SaleReturn4(obs.Current("journalGUID").ToString, obs, obs1, obsReportItemLedger)
                        End If
                    ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.CrNote.Trim = "CrNote3" Then
                        Try

                            Dim Pn1 As New ArrayList
                            Dim rpt As New sCrystalAttribs
                            ' CrNote3 requires a positive gross value; zero or negative shows "No
                            ' record".
                            If txtGrossSales.Value > 0 Then
                                rpt.SetDefault()
                                rpt.WinTitle = "Sales Return"
                                rpt.DisplayGroupTree = False
                                rpt.ShowGroupTreeButton = False

                                ' Company details are read and the report is shown only for
                                ' business types 1, 2, 3, 4 and 6; for any other type nothing
                                ' happens.
                                If oOPTION1.BusinessType = 1 Or oOPTION1.BusinessType = 2 Or oOPTION1.BusinessType = 3 Or oOPTION1.BusinessType = 4 Or oOPTION1.BusinessType = 6 Then

                                    ' add3, add4, dl_no and tin are passed by position, so their
                                    ' order here sets which report parameter each one fills.
                                    obsCompany.DataSource = oSQL.openQuery("SELECT * FROM company", -100)
                                    Pn1.Add(obsCompany.Current("add3").ToString)
                                    Pn1.Add(obsCompany.Current("add4").ToString)
                                    Pn1.Add(obsCompany.Current("dl_no").ToString)
                                    Pn1.Add(obsCompany.Current("tin").ToString)

                                    HisabSAP.Reports.Preview("SalesReturnInvoice.rpt", rpt, _
                                    "{ItemLedgerForSaleReturnPrint.journalID} = " & obs.Current("hID").ToString, Pn1, Nothing)

                                    Me.Focus()
                                Else

                                End If
                            Else
                                MessageBox.Show("No record")
                                Exit Sub
                            End If
                        Catch ex As Exception
                            HisabError.clsCommon.ShowError(ex)
                        End Try
                    End If
                Else
                    MessageBox.Show("No record")
                    Exit Sub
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
    ''' Opens the customer master for the selected account (or a new one when none is selected),
    ''' then reloads the customer list so new or changed accounts appear, and restores the previous
    ''' selection by value.
    ''' </summary>
    Private Sub lblVendor_DoubleClick(sender As Object, e As System.EventArgs) Handles lblVendor.DoubleClick
        Dim slcCrAC As Integer = 0
        If cboCrAc.SelectedValue > 0 Then
            slcCrAC = cboCrAc.SelectedValue
        Else
            slcCrAC = 0
        End If
        Try

            Dim oFrm As New frmCustomer

            If cboCrAc.SelectedValue > 0 Then
                oFrm.myAccID = cboCrAc.SelectedValue
            End If
            oFrm.ShowDialog()
            oFrm.Dispose()
            oFrm = Nothing

            ' Same query as the DE handler. Replacing DataSource discards the selection, so the
            ' value is saved in slcCrAC beforehand.
            cboCrAc.DataSource = oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=27) ORDER BY nm", -100)
            If slcCrAC = 0 Then
                cboCrAc.SelectedIndex = -1
            Else
                cboCrAc.SelectedValue = slcCrAC
            End If
            cboCrAc.SelectedValue = slcCrAC

            Me.Refresh()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Right-click opens item entry for a saved journal whose CrAccID is above 0. Unlike a normal
    ''' click, it makes no adjusted-bill check.
    ''' </summary>
    Private Sub btnOpenDetails_MouseDown(sender As Object, e As MouseEventArgs) Handles btnOpenDetails.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then

            If obs.Count > 0 Then

                If obs.Current("CrAccID") <= 0 Then Exit Sub
            Else
                Exit Sub
            End If
            OpenDetails()

        End If
    End Sub
    ''' <summary>
    ''' Needs a current journal with a customer. It refuses once the return has been adjusted, using
    ''' the same AdjReferance test as BeforeEdit, because OpenDetails re-saves the header through
    ''' EditSales.
    ''' </summary>
    Private Sub btnOpenDetails_Click(sender As Object, e As EventArgs) Handles btnOpenDetails.Click


        If obs.Count > 0 Then
            If obs.Current("CrAccID") <= 0 Then Exit Sub
        Else
            Exit Sub
        End If
        If oSQL.Run.IsValuePresent("journalDetails", "AdjReferance", obs.Current("JournalGUID").ToString) Then
            MessageBox.Show("Already adjusted edit not possible")
            Exit Sub
        End If
        OpenDetails()

    End Sub
    ''' <summary>
    ''' Reloads every dependent source for the new current journal: footer, item grid, grouped
    ''' totals, item sums and adjusted-bill text. With no current journal, each source gets an empty
    ''' result with the same columns so the bindings stay valid. The Shown handler repeats this
    ''' logic, so change both together.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then
                obs1.DataSource = oSQL.openQuery("SELECT * FROM journalDetails WHERE journalGUID = " & oLIB.Strings.ToSave((obs.Current("journalGUID").ToString)), -100)
                DataGridView1.DataSource = oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',qty AS qty,freeqty AS free,totqty AS 'Tot Qty',UnitSymbol,mrpall AS MRP,billRate AS 'Rate',taxPercent AS 'Tax%',idiscPercent,TradeDiscPercent,netAmt AS 'Net Amount' from ItemLedger WHERE journalGUID = " & oLIB.Strings.ToSave((obs.Current("journalGUID").ToString)) & " ORDER BY hID", eConnString.BussinessOrData, -100)
                obsTotal.DataSource = oSQL.openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE journalGUID = " & oLIB.Strings.ToSave((obs.Current("journalGUID").ToString)), -100)
                If obsTotal.Count > 0 Then
                    ' Item sums and the bill reference are loaded only when TotGross is positive,
                    ' and a zero total gives empty sources. When obsTotal has no row at all,
                    ' obsItemTran and obsAdjustedBillRef keep whatever they held before.
                    If obsTotal.Current("TotGross") > 0 Then
                        obsItemTran.DataSource = oSQL.openQuery("SELECT SUM(SignedAmt) AS SalesAmt,SUM(TaxAmt) AS VAT FROM ItemLedger WHERE journalGUID = " & oLIB.Strings.ToSave((obs.Current("journalGUID").ToString)), -100)
                        ' For is_memo 0, shows the number and date of the bill this return was
                        ' adjusted against; CONVERT style 103 formats the date as dd/mm/yyyy. Memo
                        ' entries get a blank reference.
                        If obs.Current("is_memo") = 0 Then
                            obsAdjustedBillRef.DataSource = oSQL.openQuery("SELECT 'Bill No : ' + CONVERT(varchar(15), BillNo) + '  Bill Date : '+ CONVERT(varchar(12), BillDate, 103) AS REFERANCE FROM AdjustedReturn WHERE journalGUID = " & oLIB.Strings.ToSave((obs.Current("journalGUID").ToString)), -100)
                            ' With no AdjustedReturn row, the empty one-column result replaces it.
                            If obsAdjustedBillRef.Count = 0 Then
                                obsAdjustedBillRef.DataSource = oSQL.openQuery("SELECT '' AS REFERANCE FROM AdjustedReturn WHERE 1=0", -100)
                            End If
                        Else
                            obsAdjustedBillRef.DataSource = oSQL.openQuery("SELECT '' AS REFERANCE FROM AdjustedReturn WHERE 1=0", -100)
                        End If
                    Else
                        obsItemTran.DataSource = oSQL.openQuery("SELECT SUM(SignedAmt) AS SalesAmt,SUM(TaxAmt) AS VAT FROM ItemLedger WHERE 1=0", -100)
                        obsAdjustedBillRef.DataSource = oSQL.openQuery("SELECT '' AS REFERANCE FROM AdjustedReturn WHERE 1=0", -100)
                    End If
                End If
            Else
                obs1.DataSource = oSQL.openQuery("SELECT * FROM journalDetails WHERE 1 = 0", -100)
                DataGridView1.DataSource = oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',qty AS qty,freeqty AS free,totqty AS 'Tot Qty',UnitSymbol,mrpall AS MRP,billRate AS 'Rate',taxPercent AS 'Tax%',idiscPercent,TradeDiscPercent,netAmt AS 'Net Amount' from ItemLedger WHERE 1 = 0", eConnString.BussinessOrData, -100)
                obsTotal.DataSource = oSQL.openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE 1 = 0 ", -100)
                obsAdjustedBillRef.DataSource = oSQL.openQuery("SELECT '' AS REFERANCE FROM AdjustedReturn WHERE 1=0", -100)
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Shared by the add, less and round-off boxes. The less amount is made negative, then
    ''' round-off is set so that amount + tax + add + less + cess becomes a whole number, and gross
    ''' is that whole number. Example: amount 1000.00, tax 50.40, add 10 and less 5 give less -5 and
    ''' a total of 1055.40. That rounds to 1055, so round-off is -0.40 and gross is 1055.00.
    ''' </summary>
    Private Sub txtAddAmt_Validated(sender As System.Object, e As System.EventArgs) Handles txtAddAmt.Validated, txtLessAmt.Validated, txtRoundOffAmt.Validated


        Try
            ' A positive less amount is negated; a value that is already negative is kept, so
            ' validating again does not flip it back.
            If txtLessAmt.Value > 0 Then
                txtLessAmt.Text = -1 * txtLessAmt.Value
            End If
            Dim dValue, roundedOff As Decimal
            dValue = 0
            roundedOff = 0
            dValue = txtDrAmt.Value + txtVAT.Value + txtAddAmt.Value + txtLessAmt.Value + txtCess.Value
            ' Math.Round on a Decimal rounds halves to the even number. For example, 1054.50 gives
            ' 1054 with round-off -0.50, while 1055.50 gives 1056 with round-off 0.50.
            roundedOff = Math.Round(dValue)
            ' Round-off is recomputed from the other fields each time this runs, so a value typed
            ' into txtRoundOffAmt is overwritten.
            txtRoundOffAmt.Text = roundedOff - dValue
            txtGrossSales.Text = txtDrAmt.Value + txtVAT.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value + txtCess.Value
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Once a customer is chosen, copies its name into txtName and its identifier into txtAddress
    ''' from AccountsList; these are saved as T1 and T11. dtJournalDt_Validated does the same lookup
    ''' after its picker.
    ''' </summary>
    Private Sub cboCrAc_Validated(sender As Object, e As System.EventArgs) Handles cboCrAc.Validated
        Try
            If cboCrAc.SelectedIndex > -1 Then
                txtName.Text = CStr(oSQL.Run.GetValue("SELECT nm FROM AccountsList WHERE hID = " & cboCrAc.SelectedValue.ToString, eConnString.BussinessOrData))
                Dim obj1 As Object
                obj1 = oSQL.Run.GetValue("SELECT identifier FROM AccountsList WHERE hID = " & cboCrAc.SelectedValue.ToString, eConnString.BussinessOrData)
                If obj1.ToString.Length > 0 Then
                    txtAddress.Text = obj1.ToString

                Else
                    txtAddress.Text = ""
                End If

            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Lists the journals that match the navigator's current filter, so the Load-time customer
    ''' filter and the Filter button also narrow this list. The chosen hID is passed to GotoID.
    ''' </summary>
    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        If LocalUsrRole.FindSalesReturn = True Then
        Else
            MessageBox.Show("You are not authorised to find sales return")
            Exit Sub
        End If
        Try

            ListBrow.WindowSize = New Size(800, 500)
            ' Six captions for the six selected columns. The hID column has width 0, so it is
            ' hidden but still returned, and is_memo appears under "Pending".
            ListBrow.CaptionList = "Date,Voucher,Name,Pending,Remarks,ID"
            ListBrow.WidthList = "100,100,300,60,230,0"
            ListBrow.CloseSupportForFilteredBlank = True
            ListBrow.BinarySearch = True
            ' The column named after hID differs between the two find handlers: CrAccNm here,
            ' voucher_id for the right-click list. This matches their window titles.
            Dim vRet As Object = ListBrow.Show("SELECT journal_dt,voucher_id,dbo.acclist.nm as CrAccNm,is_memo,journal_remarks,journal.hID FROM journal LEFT OUTER JOIN  dbo.acclist ON dbo.journal.CrAccID = acclist.hID WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY journal_dt", "hID", "CrAccNm", "Sales Return List", Nothing, 3)

            ' vRet is Nothing when the list closes without a choice; only a positive ID is
            ' navigated to.
            If vRet IsNot Nothing Then
                If vRet > 0 Then
                    With RecNavigator1
                        .GotoID(vRet)
                    End With
                End If
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Right-click gives the same journal list keyed by voucher number. It skips the sales-return
    ''' find right that the click handler checks.
    ''' </summary>
    Private Sub btnFind_MouseDown(sender As Object, e As MouseEventArgs) Handles btnFind.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ListBrow.WindowSize = New Size(800, 500)
            ListBrow.CaptionList = "Date,Voucher,Name,Pending,Remarks,ID"
            ListBrow.WidthList = "100,100,300,60,230,0"
            ListBrow.CloseSupportForFilteredBlank = True
            ListBrow.BinarySearch = True
            Dim vRet As Object = ListBrow.Show("SELECT journal_dt,voucher_id,dbo.acclist.nm as CrAccNm,is_memo,journal_remarks,journal.hID FROM journal LEFT OUTER JOIN  dbo.acclist ON dbo.journal.CrAccID = acclist.hID WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY journal_dt", "hID", "voucher_id", "Sales Return List by Voucher No", Nothing, 3)

            If vRet > 0 Then
                With RecNavigator1
                    .GotoID(vRet)
                End With
            End If
        End If
    End Sub
    ''' <summary>
    ''' Updates the current journal through usp_EditPurchaseSale. It sends the same values as an add
    ''' save, plus journalGUID to identify the row, and edit_user in place of create_user. It is
    ''' called by OnEditSave and by OpenDetails after the item dialog closes.
    ''' </summary>
    Private Sub EditSales()
        Try

            Dim param As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            Dim sqlParam1 As SqlParameter
            Dim sqlParam2 As SqlParameter
            Dim sqlparam3 As SqlParameter
            Dim sqlParam5 As SqlParameter
            Dim sqlParam6 As SqlParameter
            Dim sqlParam7 As SqlParameter
            Dim sqlParam8 As SqlParameter
            Dim sqlParam9 As SqlParameter
            Dim sqlParameterEntryScreen As SqlParameter 'journal table entryScreen Field
            Dim sqlParam16 As SqlParameter
            Dim sqlParam17 As SqlParameter
            Dim sqlParam18 As SqlParameter
            Dim sqlParam19 As SqlParameter
            Dim sqlParam20 As SqlParameter
            Dim sqlParam21 As SqlParameter
            Dim sqlParam22 As SqlParameter
            Dim sqlParam23 As SqlParameter
            Dim sqlParam24 As SqlParameter
            Dim sqlParam25 As SqlParameter
            Dim sqlParam26 As SqlParameter
            Dim sqlParam27 As SqlParameter
            Dim sqlParam28 As SqlParameter
            Dim sqlParam29 As SqlParameter
            Dim sqlParam30 As SqlParameter
            Dim sqlParam31 As SqlParameter
            Dim sqlParam32 As SqlParameter
            Dim sqlParam33 As SqlParameter
            Dim sqlParam34 As SqlParameter
            Dim sqlParam35 As SqlParameter
            Dim sqlParam36 As SqlParameter
            Dim sqlParam37 As SqlParameter


            sqlParam1 = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.DateTime, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            sqlParam2 = oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.VarChar, txtVouNum.Text, ParameterDirection.Input)
            sqlparam3 = oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "SalesReturn", ParameterDirection.Input)
            sqlParam5 = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)
            ' Same fixed debit account 29 as OnAddSave.
            sqlParam6 = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 29, ParameterDirection.Input)
            sqlParam7 = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue.ToString, ParameterDirection.Input)
            sqlParam8 = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Text, ParameterDirection.Input)
            sqlParam9 = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            sqlParameterEntryScreen = oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "SalesReturn", ParameterDirection.Input)
            sqlParam16 = oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.Char, txtAddDescription.Text.ToString.Trim, ParameterDirection.Input)
            sqlParam17 = oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.Char, txtLessDescription.Text.ToString.Trim, ParameterDirection.Input)
            sqlParam18 = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, update_by.ToString, ParameterDirection.Input)
            sqlParam19 = oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, txtAddAmt.Value.ToString, ParameterDirection.Input)
            sqlParam20 = oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, txtLessAmt.Value.ToString, ParameterDirection.Input)
            sqlParam21 = oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, txtRoundOffAmt.Value.ToString, ParameterDirection.Input)
            sqlParam22 = oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, txtVAT.Text, ParameterDirection.Input)
            sqlParam23 = oSQL.Paramertic.MkParam("@ID1", SqlDbType.Int, 0, ParameterDirection.Input)
            sqlParam24 = oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, txtName.Text, ParameterDirection.Input)
            sqlParam25 = oSQL.Paramertic.MkParam("@T11", SqlDbType.VarChar, txtAddress.Text, ParameterDirection.Input)
            sqlParam26 = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, cboMemo.SelectedIndex, ParameterDirection.Input)
            sqlParam27 = oSQL.Paramertic.MkParam("@AdjDescription", SqlDbType.VarChar, "", ParameterDirection.Input)
            sqlParam28 = oSQL.Paramertic.MkParam("@AdjAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            sqlParam29 = oSQL.Paramertic.MkParam("@AdjReferance", SqlDbType.Char, "", ParameterDirection.Input)
            sqlParam32 = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCess.Value.ToString, ParameterDirection.Input)
            ' journalGUID is read from the current obs row, so obs has to be on the edited journal
            ' when this runs.
            sqlParam30 = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, obs.Current("journalGUID").ToString, ParameterDirection.Input)
            sqlParam31 = oSQL.Paramertic.MkParam("@T2", SqlDbType.VarChar, "", ParameterDirection.Input)
            sqlParam33 = oSQL.Paramertic.MkParam("@T3", SqlDbType.VarChar, "", ParameterDirection.Input)
            sqlParam34 = oSQL.Paramertic.MkParam("@D2", SqlDbType.NVarChar, "", ParameterDirection.Input)
            sqlParam35 = oSQL.Paramertic.MkParam("@N2", SqlDbType.Decimal, 0, ParameterDirection.Input)
            sqlParam36 = oSQL.Paramertic.MkParam("@ID2", SqlDbType.Int, 0, ParameterDirection.Input)
            sqlParam37 = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)

            param.Add(sqlParam1)
            param.Add(sqlParam2)
            param.Add(sqlparam3)
            param.Add(sqlParam5)
            param.Add(sqlParam6)
            param.Add(sqlParam7)
            param.Add(sqlParam8)
            param.Add(sqlParam9)
            param.Add(sqlParameterEntryScreen)
            param.Add(sqlParam16)
            param.Add(sqlParam17)
            param.Add(sqlParam18)
            param.Add(sqlParam19)
            param.Add(sqlParam20)
            param.Add(sqlParam21)
            param.Add(sqlParam22)
            param.Add(sqlParam23)
            param.Add(sqlParam24)
            param.Add(sqlParam25)
            param.Add(sqlParam26)
            param.Add(sqlParam27)
            param.Add(sqlParam28)
            param.Add(sqlParam29)
            param.Add(sqlParam32)
            param.Add(sqlParam30)
            param.Add(sqlParam31)
            param.Add(sqlParam33)
            param.Add(sqlParam34)
            param.Add(sqlParam35)
            param.Add(sqlParam36)
            param.Add(sqlParam37)

            ' Result handling matches OnAddSave: a False flag in param(0) shows the text in
            ' param(2).
            oSQL.Paramertic.RunStored("usp_EditPurchaseSale", eConnString.BussinessOrData, param, -100)

            If CType(param(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(param(2).Value.ToString)
            Else

            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Leaving the date box opens the CustomerListRoute picker. A returned ID selects that
    ''' customer, and an empty result clears the selection. Name and address are then filled as in
    ''' cboCrAc_Validated, and focus moves to cboMemo.
    ''' </summary>
    Private Sub dtJournalDt_Validated(sender As System.Object, e As System.EventArgs) Handles dtJournalDt.Validated

        Try

            Dim Id As String = ""

            Id = ShowCustomerList()

            ' Len of Nothing is 0 in VB, so a picker that fails (ShowCustomerList returns Nothing)
            ' clears the customer.
            If Len(Id) > 0 Then

                cboCrAc.SelectedValue = Id
            Else
                cboCrAc.SelectedIndex = -1

            End If


            If cboCrAc.SelectedIndex > -1 Then

                txtName.Text = CStr(oSQL.Run.GetValue("SELECT nm FROM AccountsList WHERE hID = " & cboCrAc.SelectedValue.ToString, eConnString.BussinessOrData))
                Dim obj1 As Object
                obj1 = oSQL.Run.GetValue("SELECT identifier FROM AccountsList WHERE hID = " & cboCrAc.SelectedValue.ToString, eConnString.BussinessOrData)
                If obj1.ToString.Length > 0 Then
                    txtAddress.Text = obj1.ToString

                Else
                    txtAddress.Text = ""

                End If

            End If


            cboMemo.Select()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the customer list in "Sales Return" mode and returns its myChoice after the dialog
    ''' closes; if anything throws, the error is shown and Nothing is returned.
    ''' </summary>
    Private Function ShowCustomerList() As String
        Dim Id As String

        Try

            Dim oFrm As New CustomerListRoute
            oFrm.myEntryMode = "Sales Return"
            oFrm.ShowDialog()
            oFrm.Close()
            Id = oFrm.myChoice


        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
            Id = Nothing
        End Try
        Return Id

    End Function


    ''' <summary>
    ''' Leaving the memo combo moves focus to btnEdit. This ends the keyboard path from date to
    ''' customer picker to memo.
    ''' </summary>
    Private Sub cboMemo_LostFocus(sender As Object, e As EventArgs) Handles cboMemo.LostFocus
        btnEdit.Select()
    End Sub

    ''' <summary>
    ''' In the shown code, this is the only place that enables cboMemo, and it does so only in add
    ''' or edit mode; AfterModeChange disables it again on the next mode change.
    ''' </summary>
    Private Sub lblFinalised_DoubleClick(sender As Object, e As EventArgs) Handles lblFinalised.DoubleClick

        If (oAEM1.addmode = True) Or (oAEM1.editmode = True) Then
            cboMemo.Enabled = True
        Else
            cboMemo.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Read in Load through its backing field _myCustomerID to limit the navigator to this
    ''' customer's sales returns when any exist.
    ''' </summary>
    Public Property myCustomerID As Integer = 0
    ''' <summary>
    ''' Opens frmSalesRetuTranWholesale for the current journal's item lines, dimming this form
    ''' while the modal dialog is up. Afterwards it rebuilds amount, tax, cess, round-off and gross
    ''' from ItemTranGroupByJournalGUID, saves the header through EditSales, and returns the
    ''' navigator to the same journal by hID.
    ''' </summary>
    Private Sub OpenDetails()
        Try
            RecNavigator1.Refresh()
            Try
                ' If these reads fail, the raw hID and voucher number are shown and the method
                ' continues. lnJournal_hID keeps its earlier value in that case and is what GotoID
                ' uses at the end.
                lnJournal_hID = obs.Current("hID")
                lnVoucherNo = obs.Current("voucher_no")
                strhGUID = obs.Current("journalGUID").ToString
            Catch ex As Exception
                MessageBox.Show("hID = " & obs.Current("hID").ToString & " Voucher No : " & obs.Current("voucher_no").ToString)
            End Try
            If obs.Count > 0 Then
                Dim hID As Integer = obs.Current("hID")
                ' Opacity 0.1 leaves this form faintly visible behind the dialog. It is set back
                ' to 1 after the dialog returns, and any exception from the dialog is swallowed
                ' before that point.
                Me.Opacity = 0.1
                Dim oFrmSalesTran As New frmSalesRetuTranWholesale
                oFrmSalesTran.Text = "Sales Return :: " & cboCrAc.Text & " :: Bill No :: " & txtVouNum.Text
                ' Passes the journal's GUID, hID, customer and date so the item dialog works on
                ' this journal; the title shows the customer and bill number.
                oFrmSalesTran.myHguid = obs.Current("journalGUID").ToString
                oFrmSalesTran.myJournalID = CInt(obs.Current("hID").ToString)
                oFrmSalesTran.myCustomerID = CInt(obs.Current("CrAccID").ToString)


                oFrmSalesTran.myJournalDate = CDate(obs.Current("journal_dt"))
                Try
                    oFrmSalesTran.ShowDialog()
                    oFrmSalesTran.Dispose()
                Catch ex As Exception

                End Try
                Me.Activate()
                Me.Opacity = 1

                obsTotal.DataSource = oSQL.openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE journalGUID = " & oLIB.Strings.ToSave((obs.Current("journalGUID").ToString)), -100)
                If obsTotal.Count > 0 Then
                    Dim dValue, roundedOff As Decimal
                    dValue = 0
                    roundedOff = 0

                    ' DBNull totals count as 0, and round-off follows the same rule as
                    ' txtAddAmt_Validated. Example: TotGross 842.30 and TotTax 42.12, with cess,
                    ' add and less at 0, sum to 884.42. That rounds to 884, so round-off is -0.42
                    ' and gross is 884.00.
                    txtDrAmt.Text = IIf(IsDBNull(obsTotal.Current("TotGross")), 0, obsTotal.Current("TotGross"))
                    txtVAT.Text = IIf(IsDBNull(obsTotal.Current("TotTax")), 0, obsTotal.Current("TotTax"))
                    txtCess.Text = IIf(IsDBNull(obsTotal.Current("TotCess")), 0, obsTotal.Current("TotCess"))
                    dValue = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value
                    roundedOff = Math.Round(dValue)
                    txtRoundOffAmt.Text = roundedOff - dValue
                    txtGrossSales.Text = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value
                Else
                    ' With no totals row, amount, tax, cess and round-off are zeroed, and gross
                    ' becomes add + less.
                    txtDrAmt.Text = 0
                    txtVAT.Text = 0
                    txtCess.Text = 0

                    txtRoundOffAmt.Text = 0.0
                    txtGrossSales.Text = txtDrAmt.Value + txtVAT.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value
                End If
                Try
                    ' The header is re-saved after the details dialog closes, even if no line
                    ' changed, so the journal's amounts follow the item totals.
                    EditSales()
                Catch ex As Exception
                    MessageBox.Show("Problem in EDIT. Please Open details and close again.")
                End Try
                ' GotoID with the hID saved before the dialog keeps the same journal current after
                ' the save.
                With RecNavigator1
                    .GotoID(lnJournal_hID)
                End With
            End If
            ' ListMemCls.Clear runs on this path whether or not a journal was current.
            ListMemCls.Clear()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Cancels Add when the user lacks the sales-return add right; the general AddSales right only
    ''' enables the button.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        If LocalUsrRole.AddSalesReturn = True Then
        Else
            MessageBox.Show("You are not authorised to add sales return")
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Toggles, by its own caption, between only the returns of the customer in cboCrAc and all
    ''' sales returns. The customer filter is built from cboCrAc.SelectedValue, so a customer has to
    ''' be selected. The chosen filter also applies to both Find lists.
    ''' </summary>
    Private Sub btnFilter_Click(sender As Object, e As EventArgs) Handles btnFilter.Click
        If btnFilter.Text = "Filter" Then
            btnFilter.Text = "Remove Filter"
            With RecNavigator1

                .TableParent.Filter = "dr_side=1 AND entryScreen='SalesReturn'  AND EntryType='SalesReturn' AND crAccID=" & cboCrAc.SelectedValue.ToString
                ' SetPARENT is called again after each filter change, as in Load; either branch
                ' replaces any customer filter that Load set.
                .SetPARENT(obs, "journal", "hID")
            End With
        Else
            btnFilter.Text = "Filter"
            With RecNavigator1
                .TableParent.Filter = "dr_side=1 AND entryScreen='SalesReturn'  AND EntryType='SalesReturn'"
                .SetPARENT(obs, "journal", "hID")
            End With


        End If
    End Sub

    ''' <summary>
    ''' Loads the dependent sources for the journal that is current when the form first appears. It
    ''' uses the same queries and branches as RecNavigator1_AfterNavigation, so the two must be
    ''' changed together.
    ''' </summary>
    Private Sub frmSalesReturnMedicineWholeSale_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If obs.Count > 0 Then
            obs1.DataSource = oSQL.openQuery("SELECT * FROM journalDetails WHERE journalGUID = " & oLIB.Strings.ToSave((obs.Current("journalGUID").ToString)), -100)
            DataGridView1.DataSource = oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',qty AS qty,freeqty AS free,totqty AS 'Tot Qty',UnitSymbol,mrpall AS MRP,billRate AS 'Rate',taxPercent AS 'Tax%',idiscPercent,TradeDiscPercent,netAmt AS 'Net Amount' from ItemLedger WHERE journalGUID = " & oLIB.Strings.ToSave((obs.Current("journalGUID").ToString)) & " ORDER BY hID", eConnString.BussinessOrData, -100)
            obsTotal.DataSource = oSQL.openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE journalGUID = " & oLIB.Strings.ToSave((obs.Current("journalGUID").ToString)), -100)
            If obsTotal.Count > 0 Then
                If obsTotal.Current("TotGross") > 0 Then
                    obsItemTran.DataSource = oSQL.openQuery("SELECT SUM(SignedAmt) AS SalesAmt,SUM(TaxAmt) AS VAT FROM ItemLedger WHERE journalGUID = " & oLIB.Strings.ToSave((obs.Current("journalGUID").ToString)), -100)
                    If obs.Current("is_memo") = 0 Then
                        obsAdjustedBillRef.DataSource = oSQL.openQuery("SELECT 'Bill No : ' + CONVERT(varchar(15), BillNo) + '  Bill Date : '+ CONVERT(varchar(12), BillDate, 103) AS REFERANCE FROM AdjustedReturn WHERE journalGUID = " & oLIB.Strings.ToSave((obs.Current("journalGUID").ToString)), -100)
                        If obsAdjustedBillRef.Count = 0 Then
                            obsAdjustedBillRef.DataSource = oSQL.openQuery("SELECT '' AS REFERANCE FROM AdjustedReturn WHERE 1=0", -100)
                        End If
                    Else
                        obsAdjustedBillRef.DataSource = oSQL.openQuery("SELECT '' AS REFERANCE FROM AdjustedReturn WHERE 1=0", -100)
                    End If
                Else
                    obsItemTran.DataSource = oSQL.openQuery("SELECT SUM(SignedAmt) AS SalesAmt,SUM(TaxAmt) AS VAT FROM ItemLedger WHERE 1=0", -100)
                    obsAdjustedBillRef.DataSource = oSQL.openQuery("SELECT '' AS REFERANCE FROM AdjustedReturn WHERE 1=0", -100)
                End If
            End If
        Else
            obs1.DataSource = oSQL.openQuery("SELECT * FROM journalDetails WHERE 1 = 0", -100)
            DataGridView1.DataSource = oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',qty AS qty,freeqty AS free,totqty AS 'Tot Qty',UnitSymbol,mrpall AS MRP,billRate AS 'Rate',taxPercent AS 'Tax%',idiscPercent,TradeDiscPercent,netAmt AS 'Net Amount' from ItemLedger WHERE 1 = 0", eConnString.BussinessOrData, -100)
            obsTotal.DataSource = oSQL.openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE 1 = 0 ", -100)
            obsAdjustedBillRef.DataSource = oSQL.openQuery("SELECT '' AS REFERANCE FROM AdjustedReturn WHERE 1=0", -100)
        End If

    End Sub

End Class
End Namespace
