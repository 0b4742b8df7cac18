' Records stock transfers as debit-side journal rows, each with a from account (the credit combo)
' and a to account (the debit combo), as the details form's caption shows. RecNavigator1 pages
' through journal rows filtered to this screen and fills obs, whose bound controls show the
' header. Each navigation reloads the journalDetails extras into obs1, the item lines into the
' grid, and the tax total into txtVAT. Add and edit saves pass the same ordered parameter list to
' usp_AddStockTransfer or usp_EditStockTransfer, and delete calls usp_DeleteJournal; each call
' reads a status flag and a message back from its list. Item lines are entered in
' frmStockTransferDetails, which opens with the current journal's GUIDs, and afterwards the
' navigator returns to the same record.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports HisabSys
Imports HisabSys.TextSelectionType
Imports System.ComponentModel
Imports HisabSys.Controls
Imports HisabSys.DataMaster

Imports System.Runtime.InteropServices
Namespace HisabGST
''' <summary>
''' Add, edit, delete, print and left-click find each check a LocalUsrRole permission before doing
''' anything. An edit relies on BeforeEdit capturing the old credit account so that OnEditSave can
''' rebuild bill-wise dues for both the old and the new account.
''' </summary>
Public Class frmStockTransfer
    ''' <summary>
    ''' Current journal header row, filled by RecNavigator1 from the journal table keyed on hID; the
    ''' header controls are bound to its columns.
    ''' </summary>
    Dim obs As New BindingSource
    ''' <summary>
    ''' journalDetails rows of the current journal, reloaded on every navigation; they supply the
    ''' add, less, round-off and gross amounts shown on the form.
    ''' </summary>
    Dim obs1 As New BindingSource
    ''' <summary>
    ''' One-row summary (purchaseAmt, VAT) over the current journal's item ledger lines; only its
    ''' VAT column is read, to fill txtVAT.
    ''' </summary>
    Dim obsItemTran As New BindingSource
    ''' <summary>
    ''' Used to rebuild bill-wise dues for the credit account after an edit save and after the
    ''' details dialog closes.
    ''' </summary>
    Dim oACC1 As New oAccounts
    ''' <summary>
    ''' journalGUID of the current record. It is set just before EditPurchase runs and when the
    ''' details dialog opens; EditPurchase and DeletejournalDetails read it instead of taking an
    ''' argument.
    ''' </summary>
    Dim strhGUID As String = ""
    ''' <summary>
    ''' GUID generated for a new journal in OnAddSave and cleared again after the stored procedure
    ''' returns.
    ''' </summary>
    Dim strJournalGUID As String = ""
    Dim strPhoto As String = ""
    ''' <summary>
    ''' hID remembered before the details dialog opens, so the navigator can go back to the same
    ''' record afterwards.
    ''' </summary>
    Dim lnJournal_hID As Integer = 0
    ''' <summary>
    ''' voucher_no of the current row. EditPurchase sends it as the numeric voucher number and falls
    ''' back to it when the voucher text box is empty.
    ''' </summary>
    Dim lnVoucherNo As Integer = 0
    ''' <summary>
    ''' Credit account GUID as it was when editing began, so OnEditSave can also rebuild dues for
    ''' the previous account if the user picked another one.
    ''' </summary>
    Dim lsCrAccGuid As String = ""
    ''' <summary>
    ''' Configures the add/edit/delete button modes, fills both account combos, and binds the header
    ''' controls to obs and the amount controls to obs1.
    ''' </summary>
    Private Sub frmStockTransfer_DE() Handles MyBase.DE
        Try
            Me.CancelButton = btnExit
            With oAEM1
                .setTagInvert(btnFind)
                .setTagInvert(btnPrint)
                .setTagInvert(btnOpenDetails)
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
                .setTagInvert(btnLedger)
                .setTagInvert(btnCashbook)
                .setTagInvert(CButton1)
            End With
            ' Both combos run the same account query, so the from and to accounts are chosen from
            ' the same list. SelectedIndex -1 leaves each combo empty until the binding or the
            ' user sets a value.
            With cboCrAc
                .DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,accGUID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=13) ORDER BY nm", -100)
                .DisplayMember = "nm"
                .ValueMember = "accGUID"
                .SelectedIndex = -1
            End With
            With cboDrAc
                .DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,accGUID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=13) ORDER BY nm", -100)
                .DisplayMember = "nm"
                .ValueMember = "accGUID"
                .SelectedIndex = -1
            End With

            ' The combos are bound through SelectedValue, so the obs row receives the account GUID
            ' (accGUID) rather than the displayed name.
            dtJournalDt.SetBind(obs, "journal_dt", False)
            txtVouNum.SetBind(obs, "voucher_id", False)
            txtDrAmt.SetBind(obs, "dr_amt", False)
            cboCrAc.SetBind(obs, "CrAccGUID", "SelectedValue", False)
            cboDrAc.SetBind(obs, "DrAccGUID", "SelectedValue", False)
            txtNarration.SetBind(obs, "journal_remarks", False)

            ' These boxes only display journalDetails values. Saving does not go through this
            ' binding; the values are read from the controls into stored-procedure parameters.
            txtAddDescription.SetBind(obs1, "AddDescription", False)
            txtAddAmt.SetBind(obs1, "AddAmt", False)
            txtLessDescription.SetBind(obs1, "LessDescription", False)
            txtLessAmt.SetBind(obs1, "LessAmt", False)
            txtRoundOffAmt.SetBind(obs1, "RoundOffAmt", False)
            txtGrossPurchase.SetBind(obs1, "GrossAmt", False)

            RecNavigator1.DeRefresh()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the wait form, which the Shown handler closes. It also limits the navigator to this
    ''' screen's debit-side journal rows and fixes the grid's look and number formats.
    ''' </summary>
    Private Sub frmStockTransfer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            SplashScreenManager1.ShowWaitForm()
            With RecNavigator1
                .SetConnString()
                ' This filter string is also pasted into both find dialogs' queries, so changing
                ' it changes which vouchers the find lists offer.
                .TableParent.Filter = "dr_side=1 AND entryScreen='StockTransfer' AND EntryType='StockTransfer'"
                .SetPARENT(obs, "journal", "hID")
            End With
            With DataGridView1
                .ScrollBars = System.Windows.Forms.ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = True
                .RowHeades.HeadersWidth = 40
            End With
            With DataGridView1.ColDisplay
                ' The six captions and widths line up with the six aliased columns every grid
                ' query returns: Item, Batch, Quantity, Rate, Tax, Net Amount.
                .CaptionList = "Item, Batch, Quantity, Rate, Tax, Net Amount"
                .WidthList = "420,100,100,130,100,150"
            End With
            With DataGridView1.ColHeades
                .ApplyCustom = True
                .FillColor.FillColor = Color.Pink
                .FillColor.FillColorA = Color.DarkGreen
                .FillColor.FillColorB = Color.Yellow
                .FillColor.FillColorC = Color.Firebrick
            End With

            DataGridView1.Font = New Font(DataGridView1.Font.FontFamily, 12)
            DataGridView1.ColHeades.HeadersHeight = 30
            ' Columns 2 to 5 are Quantity, Rate, Tax and Net Amount, shown with two decimals and
            ' thousands separators; Item and Batch keep the default format.
            DataGridView1.Columns(2).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(3).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(4).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(5).DefaultCellStyle.Format = "n2"
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs before a delete. The role check happens outside the Try block. With no current row, or
    ''' when any ItemTran row still references this journalGUID, e.Cancel is set and OnDel is never
    ''' reached.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        If LocalUsrRole.DeletePurchase = False Then
            MessageBox.Show("You are not authorised to delete purchase")
            e.Cancel = True : Exit Sub
        End If
        Try

            If obs.Count > 0 Then
                ' The count decides whether deletion is allowed: one or more item transactions
                ' under this journal blocks it. The GUID is quoted by Strings.ToSave and
                ' concatenated into the SQL.
                Dim lnCount As Integer = CInt(HisabSys.DataMaster.oSQL.Run.GetValue("SELECT COUNT(journalGUID) FROM ItemTran WHERE journalGUID = " & HisabSys.oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), eConnString.BussinessOrData))
                If lnCount > 0 Then
                    HisabSys.oLIB.Msg.Show("Transaction present purchase delete not possible", Me.Text, HisabSys.oLIB.Msg.eMsgBtns.OK, HisabSys.oLIB.Msg.eMsgIcon.Information)
                    e.Cancel = True : Exit Sub
                End If

            Else
                MessageBox.Show("No record")
                e.Cancel = True : Exit Sub

            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' In add mode, the grid gets an empty result (WHERE 1 = 0) so it keeps its six columns with no
    ''' rows, the date is clamped into the company year, and both accounts are cleared. In add and
    ''' edit alike, the four computed amount boxes are locked.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.addmode = True Then
                DataGridView1.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',totqty AS 'Quantity',prate AS 'Rate',taxAmt AS 'Tax',netAmt AS 'Net Amount' from ItemLedgerForSalePurchaseGrid WHERE 1 = 0", eConnString.BussinessOrData, -100)
                ' A default date inside the company year, ends included, is used as it is, and one
                ' before or after the year is moved to the opening or closing date.
                If HisabSys.SystemData.Master.Default_dt >= HisabSys.BusinessData.Options.Company.OpeningDt And HisabSys.SystemData.Master.Default_dt <= HisabSys.BusinessData.Options.Company.ClosingDt Then
                    dtJournalDt.Value = HisabSys.SystemData.Master.Default_dt
                ElseIf HisabSys.SystemData.Master.Default_dt < HisabSys.BusinessData.Options.Company.OpeningDt Then
                    dtJournalDt.Value = HisabSys.BusinessData.Options.Company.OpeningDt
                ElseIf HisabSys.SystemData.Master.Default_dt > HisabSys.BusinessData.Options.Company.ClosingDt Then
                    dtJournalDt.Value = HisabSys.BusinessData.Options.Company.ClosingDt
                End If


                cboCrAc.SelectedIndex = -1
                cboDrAc.SelectedIndex = -1
            End If
            ' These four values come from navigation (txtVAT) or from the Validated handler of the
            ' amount boxes (round-off and gross), so users cannot type them.
            txtDrAmt.Enabled = False
            txtVAT.Enabled = False
            txtRoundOffAmt.Enabled = False
            txtGrossPurchase.Enabled = False

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Refuses to save when the journal date lies outside the company year; both the opening and
    ''' closing dates count as inside. A refusal shows a message, puts focus on the date, and sets
    ''' e.Cancel.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim lbIsAccountMatching As Boolean = False
            If dtJournalDt.Value < HisabSys.BusinessData.Options.Company.OpeningDt Or dtJournalDt.Value > HisabSys.BusinessData.Options.Company.ClosingDt Then
                HisabSys.oLIB.Msg.Show("Date beyond date", Me.Text, HisabSys.oLIB.Msg.eMsgBtns.OK, HisabSys.oLIB.Msg.eMsgIcon.Information)
                lbIsAccountMatching = False : dtJournalDt.Focus()
            Else
                lbIsAccountMatching = True
            End If
            ' If an exception is raised before this line, e.Cancel keeps whatever value it came in
            ' with, because the Catch only shows the error.
            e.Cancel = Not lbIsAccountMatching

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a new transfer. It generates journalGUID, takes the next serial from GenID under
    ''' "ItemIssue", builds the parameter list and runs usp_AddStockTransfer. Failures come back as
    ''' a message in the list, not as an exception.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            'INSERT INTO Journal TABLE
            strJournalGUID = GUIDs.GUID
            Dim lnVoucherSerial As Integer = HisabSys.DataMaster.GenID.GetHelpRowID.Int(eDataBaseTyp.SQLServer, "VoucherSerial", "ItemIssue", eConnString.BussinessOrData)
            Dim asVoucherNo As String
            ' voucher_no is always the generated serial; voucher_id is the typed text when there
            ' is any. With serial 57 and an empty box, both are 57. With "ST-9" typed, voucher_id
            ' is "ST-9" and voucher_no is still 57.
            If txtVouNum.Text.ToString = "" Then
                asVoucherNo = lnVoucherSerial.ToString
            Else
                asVoucherNo = txtVouNum.Text.ToString
            End If

            ' After the call, the code reads al(0) as a SqlBoolean success flag and al(2) as a
            ' message. The entries this collection starts with must therefore stay ahead of the
            ' inputs appended below.
            Dim al As List(Of SqlClient.SqlParameter) = HisabSys.DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            ' A second, separate GUID is generated for hGUID on every save; it is not the same
            ' value as journalGUID.
            Dim hGUID As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@hGUID", SqlDbType.Char, GUIDs.GUID, ParameterDirection.Input)
            Dim journalGUID As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, strJournalGUID, ParameterDirection.Input)
            ' The date is sent as text from ToLongDateString, which follows the current culture's
            ' long date pattern, so the procedure receives a formatted string rather than a
            ' DateTime.
            Dim journal_dt As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim voucher_no As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@voucher_no", SqlDbType.Int, lnVoucherSerial.ToString, ParameterDirection.Input)
            Dim voucher_id As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.VarChar, asVoucherNo, ParameterDirection.Input)
            Dim journal_remarks As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)
            Dim DrAccGUID As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@DrAccGUID", SqlDbType.Char, cboDrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim CrAccGUID As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@CrAccGUID", SqlDbType.Char, cboCrAc.SelectedValue.ToString, ParameterDirection.Input)
            ' dr_amt is passed as the raw text of txtDrAmt, while the other amounts below use the
            ' controls' Value converted to string.
            Dim dr_amt As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Text, ParameterDirection.Input)
            Dim dr_side As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            Dim AEMCode As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "StockTransfer", ParameterDirection.Input)
            Dim AddDescription As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.Char, txtAddDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim LessDescription As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.Char, txtLessDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim create_user As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
            ' Despite the variable names, these two carry @AddAmt and @LessAmt; the parameter
            ' names, not the variable names, decide what the procedure receives.
            Dim VatAmt As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, txtAddAmt.Value.ToString, ParameterDirection.Input)
            Dim TaxableAmount As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, txtLessAmt.Value.ToString, ParameterDirection.Input)
            Dim RoundOffAmt As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, txtRoundOffAmt.Value.ToString, ParameterDirection.Input)
            Dim TaxAmt As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, txtVAT.Value.ToString, ParameterDirection.Input)

            ' ID1, T1 and T11 are always sent as empty strings from this form.
            Dim ID1 As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@ID1", SqlDbType.Char, "", ParameterDirection.Input)
            Dim T1 As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim T11 As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@T11", SqlDbType.VarChar, "", ParameterDirection.Input)

            ' Inputs are appended in a fixed order after the collection's initial entries;
            ' EditPurchase appends the same names in the same order.
            al.Add(hGUID)
            al.Add(journalGUID)
            al.Add(journal_dt)
            al.Add(voucher_no)
            al.Add(voucher_id)
            al.Add(journal_remarks)
            al.Add(DrAccGUID)
            al.Add(CrAccGUID)
            al.Add(dr_amt)
            al.Add(dr_side)
            al.Add(AEMCode)
            al.Add(AddDescription)
            al.Add(LessDescription)
            al.Add(create_user)
            al.Add(VatAmt)
            al.Add(TaxableAmount)
            al.Add(RoundOffAmt)
            al.Add(TaxAmt)
            al.Add(ID1)
            al.Add(T1)
            al.Add(T11)


            HisabSys.DataMaster.oSQL.Paramertic.RunStored("usp_AddStockTransfer", eConnString.BussinessOrData, al, -100)
            ' A False flag shows the procedure's message from al(2); success does nothing further.
            ' The GUID is then cleared and focus moves to the details button, the next step for
            ' entering item lines.
            If CType(al(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(al(2).Value.ToString)
            Else
            End If
            strJournalGUID = ""
            btnOpenDetails.Select()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Role check first (EditSales), then refuses when there is no row. Otherwise it stores the
    ''' current credit account before the user can change the combo.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        If LocalUsrRole.EditSales = False Then
            MessageBox.Show("You are not authorised to edit purchase")
            e.Cancel = True : Exit Sub
        End If
        Try
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True : Exit Sub
            Else
                lsCrAccGuid = obs.Current("CrAccGUID")
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Copies voucher_no and journalGUID from the current row into the fields EditPurchase reads,
    ''' saves, and then rebuilds dues. If the credit account changed from A to B, MakeBillWiseDue
    ''' runs for B and then for A.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            lnVoucherNo = obs.Current("voucher_no")
            strhGUID = obs.Current("journalGUID").ToString
            EditPurchase()
            oACC1.MakeBillWiseDue(cboCrAc.SelectedValue)
            If lsCrAccGuid <> cboCrAc.SelectedValue Then
                oACC1.MakeBillWiseDue(lsCrAccGuid)
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then runs usp_DeleteJournal with the current user and journalGUID. It
    ''' uses the same convention as the saves: a False flag in Param(0) shows the message in
    ''' Param(2).
    ''' </summary>
    Private Sub oAEM1_OnDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim ans As eYesNoANS
            Dim lsMsg As String = "Want to delete this transsaction"
            HisabSys.oLIB.Msg.FontSize = 12
            HisabSys.oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            ans = HisabSys.oLIB.Msg.Show(lsMsg & "?", 2, HisabSys.oLIB.Msg.eMsgBtns.YesNo, HisabSys.oLIB.Msg.eMsgIcon.Question)
            If ans = eYesNoANS.Yes Then
                Dim Param As List(Of SqlClient.SqlParameter) = HisabSys.DataMaster.oSQL.Paramertic.MkParam3Collection(100)
                Dim edit_user As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
                Dim TranId As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, obs.Current("journalGUID").ToString, ParameterDirection.Input)
                Param.Add(edit_user)
                Param.Add(TranId)
                HisabSys.DataMaster.oSQL.Paramertic.RunStored("usp_DeleteJournal", eConnString.BussinessOrData, Param, -100)
                If CType(Param(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                    MessageBox.Show(Param(2).Value.ToString)
                Else
                End If

            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Prints PurchaseReport.rpt for the current journal, selecting item rows whose journalhGUID
    ''' equals the row's hGUID. Two parameters are passed: the gross amount converted by N2W, then
    ''' the VAT amount.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        If LocalUsrRole.PrintPurchase = False Then
            MessageBox.Show("You are not authorised to print purchase") : Exit Sub
        End If
        Try
            If obs.Count > 0 Then
                Dim prmList As New ArrayList
                Dim lnGrossAmount As Decimal = txtGrossPurchase.Value
                If lnGrossAmount.ToString.Length > 0 Then
                    Dim lnVatAmount As Decimal = Nothing
                    lnVatAmount = txtVAT.Value
                    ' The report parameters are added in this order; an ArrayList carries no
                    ' names, so only position ties each value to the report.
                    prmList.Add(HisabSys.oLIB.N2W(lnGrossAmount).ToString)
                    prmList.Add(lnVatAmount)
                    Dim lsBindingPara As sCrystalAttribs
                    lsBindingPara = Nothing
                    lsBindingPara.SetDefault()
                    lsBindingPara.WinTitle = "Accounts Books"
                    lsBindingPara.DisplayGroupTree = False
                    lsBindingPara.ShowGroupTreeButton = False
                    HisabSAP.Reports.Preview("PurchaseReport.rpt", lsBindingPara, "{itemtran.journalhGUID} = " & HisabSys.oLIB.Strings.ToSave(obs.Current("hGUID").ToString), prmList, Nothing)
                Else
                    MessageBox.Show("No record")
                End If

            Else
                MessageBox.Show("No record")
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Remembers the selected credit account, or "Blank" if none, and opens frmVendor with the form
    ''' dimmed. It then reloads the credit list and restores the remembered account or clears the
    ''' combo.
    ''' </summary>
    Private Sub lblVendor_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblVendor.DoubleClick
        Dim lsSelectedItem As String = ""
        If cboCrAc.SelectedItem IsNot Nothing Then
            lsSelectedItem = cboCrAc.SelectedValue
        Else
            lsSelectedItem = "Blank"
        End If
        Try
            Me.Opacity = 0.1
            Dim oForm As New frmVendor
            If cboCrAc.SelectedValue > 0 Then
                oForm.myAccID = cboCrAc.SelectedValue
            End If
            oForm.ShowDialog()
            oForm.Dispose() : oForm = Nothing
            ' This reload lists accounts whose PrimaryLavelID is 36 or 27, a different list from
            ' the one the DE handler loads (PrimaryLavelID 13).
            cboCrAc.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,accGUID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=36 OR PrimaryLavelID=27) ORDER BY nm", -100)
            If lsSelectedItem = "Blank" Then
                cboCrAc.SelectedIndex = -1
            Else
                cboCrAc.SelectedValue = lsSelectedItem
            End If
            Me.Opacity = 1
            Me.Activate()
            Me.Refresh()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the item details dialog for the current journal, but only when the row's credit
    ''' account holds a full 36-character GUID. Afterwards it goes back to the same hID and rebuilds
    ''' the credit account's dues.
    ''' </summary>
    Private Sub btnOpenDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenDetails.Click
        If obs.Count > 0 Then
            ' 36 characters is the hyphenated text form of a GUID; a row whose credit account is
            ' empty or shorter exits silently.
            If obs.Current("CrAccGUID").ToString.Length <> 36 Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        Try
            If obs.Count > 0 Then
                lnJournal_hID = obs.Current("hID")
                lnVoucherNo = obs.Current("voucher_no")
                strhGUID = obs.Current("journalGUID").ToString
                Me.Opacity = 0.1
                Dim oForm As New frmStockTransferDetails
                oForm.Text = "Stock Transfer from :: " & Me.cboCrAc.Text & " to :: " & Me.cboDrAc.Text & "  Voucher No :: " & Me.txtVouNum.Text
                ' The dialog receives journalGUID as myHguid and hGUID as myJHguid, with the
                ' credit account as the from location and the debit account as the to location.
                oForm.myHguid = obs.Current("journalGUID").ToString
                oForm.myJHguid = obs.Current("hGUID").ToString
                oForm.myFromLocation = obs.Current("CrAccGUID").ToString
                oForm.myToLocation = obs.Current("DrAccGUID").ToString
                oForm.ShowDialog()
                oForm.Dispose()
                Me.Activate()
                Me.Opacity = 1

                With RecNavigator1
                    .GotoID(lnJournal_hID)
                End With
                oACC1.MakeBillWiseDue(cboCrAc.SelectedValue)
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads everything that depends on the current journal. With no row, obs1, the grid and
    ''' txtVAT are all emptied with WHERE 1 = 0 queries and a zero.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then
                obs1.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT * FROM journalDetails WHERE journalGUID = " & HisabSys.oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), -100)
                ' The grid shows only dr_side=0 item lines in hID order. The netAmt sum and the
                ' VAT summary below cover every line of the journal, whatever its side.
                DataGridView1.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',totqty AS 'Quantity',prate AS 'Rate',taxAmt AS 'Tax',netAmt AS 'Net Amount' from ItemLedgerForSalePurchaseGrid WHERE dr_side=0 AND journalGUID = " & HisabSys.oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & " Order By hID", eConnString.BussinessOrData, -100)
                Dim lnAmtQty As Object = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(netAmt) FROM ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & HisabSys.oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), eConnString.BussinessOrData)
                ' SUM over no rows returns NULL, which becomes DBNull or Nothing; both give an
                ' empty string here, so a journal without item lines takes the Else branch with
                ' VAT 0.
                If lnAmtQty.ToString.Length > 0 Then
                    obsItemTran.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT SUM(SignedAmt) AS purchaseAmt,SUM(TaxAmt) AS VAT FROM ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & HisabSys.oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), -100)
                    ' When oOPTION1.SaleTaxType is 1, txtVAT shows 0 even if the item lines carry
                    ' tax.
                    If oOPTION1.SaleTaxType = 1 Then
                        txtVAT.Text = 0
                    Else
                        txtVAT.Text = obsItemTran.Current("VAT")
                    End If
                Else
                    obsItemTran.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT SUM(SignedAmt) AS purchaseAmt,SUM(TaxAmt) AS VAT FROM ItemLedgerForSalePurchaseGrid WHERE 1=0", -100)
                    txtVAT.Text = 0
                End If
            Else
                obs1.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT * FROM journalDetails WHERE 1 = 0", -100)
                DataGridView1.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',totqty AS 'Quantity',prate AS 'Rate',taxAmt AS 'Tax',netAmt AS 'Net Amount' from ItemLedgerForSalePurchaseGrid WHERE 1 = 0", eConnString.BussinessOrData, -100)
                txtVAT.Text = 0
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Deletes journalDetails rows whose journalGUID equals the strhGUID field, so strhGUID must
    ''' already hold the right journal.
    ''' </summary>
    Private Sub DeletejournalDetails(ByVal journalguid As String)
        Try
            Dim lstrTable As String = "journalDetails"
            Dim lsExpr As String = HisabSys.oLIB.GetExpr("journalGUID", strhGUID, HisabSys.eDataType.Strings)
            HisabSys.DataMaster.oSQL.Run.DeleteCommand(lstrTable, lsExpr, eConnString.BussinessOrData)
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Recalculates round-off and gross whenever add, less or round-off is validated. For example:
    ''' dr 1000, VAT 180.40, add 25, less 10. Less becomes -10, net is 1195.40, rounding gives 1195,
    ''' round-off is -0.40, and gross is 1195.00.
    ''' </summary>
    Private Sub txtAddAmt_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddAmt.Validated, txtLessAmt.Validated, txtRoundOffAmt.Validated
        Try
            ' The less amount is always stored negative so the plain sum below subtracts it.
            ' Typing 10 becomes -10; typing -10 is left as it is.
            If txtLessAmt.Value > 0 Then
                txtLessAmt.Text = -1 * txtLessAmt.Value
            End If
            Dim lnNetAmt As Decimal = 0
            Dim lnRoundOffAmt As Decimal = 0
            lnNetAmt = txtDrAmt.Value + txtVAT.Value + txtAddAmt.Value + txtLessAmt.Value
            ' Math.Round on a Decimal rounds halves to the even integer, so a net of 1195.50 gives
            ' round-off +0.50 while 1196.50 gives -0.50.
            lnRoundOffAmt = Math.Round(lnNetAmt)
            txtRoundOffAmt.Text = lnRoundOffAmt - lnNetAmt
            txtGrossPurchase.Text = txtDrAmt.Value + txtVAT.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the documents dialog for the current journal's hID and GUID, then returns the
    ''' navigator to that same hID.
    ''' </summary>
    Private Sub cmdDocuments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDocuments.Click
        Try
            If obs.Count > 0 Then
                Dim lnLastHID As Integer = obs.Current("hID")
                Me.Opacity = 0.1
                Dim oForm As New frmDocuments
                oForm.myRef_HID = (obs.Current("hID")).ToString
                oForm.myRef_GUID = (obs.Current("journalGUID")).ToString
                oForm.ShowDialog()
                oForm.Dispose()
                Me.Opacity = 1

                With RecNavigator1
                    .GotoID(lnLastHID)
                End With

            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Left click lists this screen's vouchers from AccountsLedger by date and searches by account
    ''' name. Choosing a row returns its hID, which is then navigated to; the ID column has width 0,
    ''' so hID stays hidden.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        If LocalUsrRole.FindPurchase = False Then
            MessageBox.Show("You are not authorised to find purchase")
            Exit Sub
        End If
        Try
            HisabSys.ZENVAREX.Dialogs.ListBrow.WindowSize = New Size(620, 500)
            HisabSys.ZENVAREX.Dialogs.ListBrow.CaptionList = "Voucher,Date,Amount,Name,ID"
            HisabSys.ZENVAREX.Dialogs.ListBrow.WidthList = "100,100,100,300,0"
            HisabSys.ZENVAREX.Dialogs.ListBrow.CloseSupportForFilteredBlank = True
            HisabSys.ZENVAREX.Dialogs.ListBrow.BinarySearch = True
            Dim ans As Object = HisabSys.ZENVAREX.Dialogs.ListBrow.Show("SELECT voucher_id,journal_dt,dr_amt,CrAccNm,hID FROM AccountsLedger WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY journal_dt", "hID", "CrAccNm", "Purchase List by Vendor Name", Nothing, 3)
            If ans > 0 Then
                With RecNavigator1
                    .GotoID(ans)
                End With
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Right click opens the same list but searches by voucher_id; a result of 0 or less leaves the
    ''' current record in place.
    ''' </summary>
    Private Sub btnFind_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles btnFind.MouseDown
        Try
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                HisabSys.ZENVAREX.Dialogs.ListBrow.WindowSize = New Size(620, 500)
                HisabSys.ZENVAREX.Dialogs.ListBrow.CaptionList = "Voucher,Date,Amount,Name,ID"
                HisabSys.ZENVAREX.Dialogs.ListBrow.WidthList = "100,100,100,300,0"
                HisabSys.ZENVAREX.Dialogs.ListBrow.CloseSupportForFilteredBlank = True
                HisabSys.ZENVAREX.Dialogs.ListBrow.BinarySearch = True
                Dim ans As Object = HisabSys.ZENVAREX.Dialogs.ListBrow.Show("SELECT voucher_id,journal_dt,dr_amt,CrAccNm,hID FROM AccountsLedger WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY journal_dt", "hID", "voucher_id", "Purchase List by Voucher No", Nothing, 3)
                If ans > 0 Then
                    With RecNavigator1
                        .GotoID(ans)
                    End With
                End If
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same parameter list as OnAddSave, but journalGUID comes from strhGUID, voucher_no from
    ''' lnVoucherNo, and the call goes to usp_EditStockTransfer. OnEditSave sets both fields first.
    ''' A fresh hGUID is still generated on each call.
    ''' </summary>
    Private Sub EditPurchase()
        Try
            Dim lsVouNo As String = ""
            ' An empty voucher box falls back to the stored voucher_no, so voucher_id becomes that
            ' number as text.
            If txtVouNum.Text.ToString = "" Then
                lsVouNo = lnVoucherNo.ToString
            Else
                lsVouNo = txtVouNum.Text.ToString
            End If
            Dim al As List(Of SqlClient.SqlParameter) = HisabSys.DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            Dim hGUID As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@hGUID", SqlDbType.Char, GUIDs.GUID, ParameterDirection.Input)
            Dim journalGUID As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, strhGUID, ParameterDirection.Input)
            Dim journal_dt As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim voucher_no As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@voucher_no", SqlDbType.Int, lnVoucherNo.ToString, ParameterDirection.Input)
            Dim voucher_id As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.VarChar, lsVouNo, ParameterDirection.Input)
            Dim journal_remarks As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)
            Dim DrAccGUID As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@DrAccGUID", SqlDbType.Char, cboDrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim CrAccGUID As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@CrAccGUID", SqlDbType.Char, cboCrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim dr_amt As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Text, ParameterDirection.Input)
            Dim dr_side As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            Dim AEMCode As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "StockTransfer", ParameterDirection.Input)
            Dim AddDescription As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.Char, txtAddDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim LessDescription As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.Char, txtLessDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim create_user As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)

            Dim VatAmt As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, txtAddAmt.Value.ToString, ParameterDirection.Input)
            Dim TaxableAmount As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, txtLessAmt.Value.ToString, ParameterDirection.Input)
            Dim RoundOffAmt As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, txtRoundOffAmt.Value.ToString, ParameterDirection.Input)
            Dim TaxAmt As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, txtVAT.Value.ToString, ParameterDirection.Input)

            Dim ID1 As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@ID1", SqlDbType.Char, "", ParameterDirection.Input)
            Dim T1 As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@T1", SqlDbType.Char, "", ParameterDirection.Input)
            Dim T11 As SqlClient.SqlParameter = HisabSys.DataMaster.oSQL.Paramertic.MkParam("@T11", SqlDbType.Char, "", ParameterDirection.Input)

            al.Add(hGUID)
            al.Add(journalGUID)
            al.Add(journal_dt)
            al.Add(voucher_no)
            al.Add(voucher_id)
            al.Add(journal_remarks)
            al.Add(DrAccGUID)
            al.Add(CrAccGUID)
            al.Add(dr_amt)
            al.Add(dr_side)
            al.Add(AEMCode)
            al.Add(AddDescription)
            al.Add(LessDescription)
            al.Add(create_user)
            al.Add(VatAmt)
            al.Add(TaxableAmount)
            al.Add(RoundOffAmt)
            al.Add(TaxAmt)
            al.Add(ID1)
            al.Add(T1)
            al.Add(T11)
            HisabSys.DataMaster.oSQL.Paramertic.RunStored("usp_EditStockTransfer", eConnString.BussinessOrData, al, -100)
            ' Same status convention: a False flag in al(0) shows al(2) as a message, and nothing
            ' happens on success.
            If CType(al(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(al(2).Value.ToString)
            Else
            End If
            strJournalGUID = ""
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' F4 on the credit combo does the same as double-clicking the vendor label. The current
    ''' selection is captured on every key press, but only F4 acts on it.
    ''' </summary>
    Private Sub cboCrAc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboCrAc.KeyDown
        Dim lsSelectedItem As String = ""
        If cboCrAc.SelectedItem IsNot Nothing Then
            lsSelectedItem = cboCrAc.SelectedValue
        Else
            lsSelectedItem = "Blank"
        End If
        Try
            If e.KeyCode = Keys.F4 Then
                Me.Opacity = 0.1
                Dim oForm As New frmVendor
                If cboCrAc.SelectedValue > 0 Then
                    oForm.myAccID = cboCrAc.SelectedValue
                End If
                oForm.ShowDialog()
                oForm.Dispose() : oForm = Nothing
                cboCrAc.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,accGUID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=36 OR PrimaryLavelID=27) ORDER BY nm", -100)
                If lsSelectedItem = "Blank" Then
                    cboCrAc.SelectedIndex = -1
                Else
                    cboCrAc.SelectedValue = lsSelectedItem
                End If
                Me.Opacity = 1
                Me.Activate()
                Me.Refresh()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the wait form that the Load handler opened.
    ''' </summary>
    Private Sub frmStockTransfer_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        SplashScreenManager1.CloseWaitForm()
    End Sub

    ''' <summary>
    ''' Previews the ledger of the current row's credit account for a period the user picks; Periodx
    ''' updates both dates, which are then stored as the user's period. Six scalar sums supply the
    ''' opening and closing figures passed as report parameters.
    ''' </summary>
    Private Sub btnLedger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLedger.Click
        If LocalUsrRole.PrintAcLedger = False Then
            MessageBox.Show("You are not authorised to print A/c Ledger")
            Exit Sub
        End If
        If obs.Count > 0 Then
            If obs.Current("CrAccGUID").ToString.Length <> 36 Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        Try
            Dim lsDate1 As Date = oOPTION1.MyFromDt
            Dim lsDate2 As Date = oOPTION1.MyToDt
            HisabSys.ZENVAREX.DialogTo.Periodx(lsDate1, lsDate2, HisabSys.ePeriodSpan.Dt1ToDt2, HisabSys.eSpanRestrict.NoRestrict, True, True)
            oOPTION1.SetMyPeriod(lsDate1, lsDate2)
            Dim lnOpenBal As Decimal = 0
            ' Opening figures use "<" on the start date and closing figures use "<=" on the end
            ' date. An entry dated on the first day therefore counts only toward the closing
            ' figures, and one on the last day counts toward the closing figures too.
            Dim lsList As Object = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE DrAccGUID = " & HisabSys.oLIB.Strings.ToSave(obs.Current("CrAccGUID")) & " AND journal_dt < " & HisabSys.oLIB.Dates.ToSaveSql(lsDate1))
            ' A NULL sum, from no matching rows, leaves the value at 0 through the Nothing and
            ' empty-string checks.
            If lsList IsNot Nothing Then
                If lsList.ToString.Length > 0 Then
                    lnOpenBal = lsList
                End If
            End If
            Dim lnOpeningCashSale As Decimal = 0
            ' The dr_amt sums are split by dr_side: 1 for the sale-named totals and 0 for the
            ' purchase-return-named totals, each taken before the start and up to the end.
            Dim lsOpeningCashSale As Object = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccGUID = " & HisabSys.oLIB.Strings.ToSave(obs.Current("CrAccGUID")) & " AND dr_side=1 AND journal_dt < " & HisabSys.oLIB.Dates.ToSaveSql(lsDate1))
            If lsOpeningCashSale IsNot Nothing Then
                If lsOpeningCashSale.ToString.Length > 0 Then
                    lnOpeningCashSale = lsOpeningCashSale
                End If
            End If
            Dim lnOpeningCashPurchaseReturn As Decimal = 0
            Dim lsOpeningCashPurchaseReturn As Object = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccGUID = " & HisabSys.oLIB.Strings.ToSave(obs.Current("CrAccGUID")) & " AND dr_side=0 AND journal_dt < " & HisabSys.oLIB.Dates.ToSaveSql(lsDate1))
            If lsOpeningCashPurchaseReturn IsNot Nothing Then
                If lsOpeningCashPurchaseReturn.ToString.Length > 0 Then
                    lnOpeningCashPurchaseReturn = lsOpeningCashPurchaseReturn
                End If
            End If
            Dim lnTillDateBal As Decimal = 0
            Dim lsTillDateBal As Object = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE DrAccGUID = " & HisabSys.oLIB.Strings.ToSave(obs.Current("CrAccGUID")) & " AND journal_dt <= " & HisabSys.oLIB.Dates.ToSaveSql(lsDate2))
            If lsTillDateBal IsNot Nothing Then
                If lsTillDateBal.ToString.Length > 0 Then
                    lnTillDateBal = lsTillDateBal
                End If
            End If
            Dim lnTillDateCashSale As Decimal = 0
            Dim lsTillDateCashSale As Object = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccGUID = " & HisabSys.oLIB.Strings.ToSave(obs.Current("CrAccGUID")) & " AND dr_side=1 AND journal_dt <= " & HisabSys.oLIB.Dates.ToSaveSql(lsDate2))
            If lsTillDateCashSale IsNot Nothing Then
                If lsTillDateCashSale.ToString.Length > 0 Then
                    lnTillDateCashSale = lsTillDateCashSale
                End If
            End If
            Dim lnTillDateCashPurchaseReturn As Decimal = 0
            Dim lsTillDateCashPurchaseReturn As Object = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccGUID = " & HisabSys.oLIB.Strings.ToSave(obs.Current("CrAccGUID")) & " AND dr_side=0 AND journal_dt <= " & HisabSys.oLIB.Dates.ToSaveSql(lsDate2))
            If lsTillDateCashPurchaseReturn IsNot Nothing Then
                If lsTillDateCashPurchaseReturn.ToString.Length > 0 Then
                    lnTillDateCashPurchaseReturn = lsTillDateCashPurchaseReturn
                End If
            End If
            ' The order here is the only link to the report's parameters. It runs: dates, opening
            ' balance, closing balance, closing side-1 and side-0 sums, account identifier, then
            ' opening side-1 and side-0 sums.
            Dim prmList As New ArrayList
            prmList.Add(lsDate1)
            prmList.Add(lsDate2)
            prmList.Add(lnOpenBal)
            prmList.Add(lnTillDateBal)
            prmList.Add(lnTillDateCashSale)
            prmList.Add(lnTillDateCashPurchaseReturn)
            Dim lnAccID As Object = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT identifier FROM acclist WHERE AccGUID = " & HisabSys.oLIB.Strings.ToSave(obs.Current("CrAccGUID")))
            prmList.Add(lnAccID)
            prmList.Add(lnOpeningCashSale)
            prmList.Add(lnOpeningCashPurchaseReturn)
            Dim lsBindingPara As sCrystalAttribs
            lsBindingPara = Nothing
            lsBindingPara.SetDefault()
            lsBindingPara.WinTitle = "Accounts Books"
            lsBindingPara.DisplayGroupTree = False
            lsBindingPara.ShowGroupTreeButton = False
            ' The selection formula keeps only this account's rows whose journal_dt lies between
            ' the two chosen dates, both ends included.
            HisabSAP.Reports.Preview("RepoAccountsLedger.rpt", lsBindingPara, "{AccountsLedger.DrAccGUID} = " & HisabSys.oLIB.Strings.ToSave(obs.Current("CrAccGUID")) & " AND {AccountsLedger.journal_dt} >= DateTime(" & HisabSys.oLIB.Dates.ToSaveSql(lsDate1) & ") AND {AccountsLedger.journal_dt} <= DateTime(" & HisabSys.oLIB.Dates.ToSaveSql(lsDate2) & ")", prmList, Nothing)
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the cashbook payment form for the current row's CrAccID, using the same 36-character
    ''' GUID guard as the details and ledger buttons.
    ''' </summary>
    Private Sub btnCashbook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCashbook.Click
        If obs.Count > 0 Then
            If obs.Current("CrAccGUID").ToString.Length <> 36 Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        Try
            Me.Opacity = 0.1
            Dim oForm As New CashbookPaymentNew
            oForm.myVendorID = (obs.Current("CrAccID")).ToString
            oForm.ShowDialog()
            oForm.Dispose()
            Me.Opacity = 1
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the vendor form without preselecting an account; unlike F4 and the label double-click,
    ''' it does not reload the credit list afterwards.
    ''' </summary>
    Private Sub CButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CButton1.Click
        Try
            Me.Opacity = 0.1
            Dim oForm As New frmVendor
            oForm.ShowDialog()
            oForm.Dispose()
            Me.Opacity = 1
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Cancels entering add mode when the user role lacks AddPurchase.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeAdd
        If LocalUsrRole.AddPurchase = False Then
            MessageBox.Show("You are not authorised to add purchase")
            e.Cancel = True : Exit Sub
        End If
    End Sub
End Class
End Namespace
