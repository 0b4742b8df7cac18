' Maintains sales-return vouchers. Each voucher is a journal header row with dr_side=1 and both
' entryScreen and EntryType set to 'SalesReturn', plus a journalDetails row and item lines in
' ItemLedger, all linked by journalGUID. RecNavigator1.SetPARENT ties obs to the journal table
' under TableParent.Filter; after each move, AfterNavigation reloads obs1, the item grid, obsTotal
' and the adjusted-bill reference for the current journalGUID, and Shown does the same for the
' first record. The oAEM1 events drive add, edit and delete: the Before handlers check roles,
' records and field values, and the save and delete handlers send parameter lists to stored
' procedures, reading back a status flag and a message from the list's first and third entries.
' Item lines are entered in a separate modal form opened by OpenDetails, which then recomputes the
' header amounts and saves them again through EditSales.
Imports HisabSys
Imports HisabSys.oLIB
Imports HisabSys.DataMaster
Imports HisabSys.DataMaster.oSQL
Imports HisabSys.SystemData
Imports HisabSys.BusinessData.Options
Imports System.ComponentModel

Namespace HisabGST
Public Class frmSerViceReturn
    ''' <summary>
    ''' Current journal header row. SetPARENT fills it from the journal table under the navigator's
    ''' filter. Date, voucher, debit amount, credit account, narration and memo index are bound to
    ''' it, and its journalGUID keys every child query in the form.
    ''' </summary>
    Private obs As New BindingSource
    ''' <summary>
    ''' The journalDetails row for the current journalGUID. It carries the name, address, add, less,
    ''' round-off and gross fields, and is reloaded on every navigation.
    ''' </summary>
    Private obs1 As New BindingSource
    Private obsItemTran As New BindingSource
    ''' <summary>
    ''' Holds at most the one REFERANCE text shown in lblAdjustedBill. When there is no adjusted
    ''' bill it gets an empty result set with the same column, so the label binding still finds
    ''' REFERANCE and clears.
    ''' </summary>
    Private obsAdjustedBillRef As New BindingSource
    ''' <summary>
    ''' Grouped TotGross, TotTax and TotCess for the current journalGUID. TotTax and TotCess are
    ''' bound to txtVAT and txtCess, and OpenDetails copies all three into the amount boxes before
    ''' re-saving.
    ''' </summary>
    Private obsTotal As New BindingSource
    ''' <summary>
    ''' Print lines from ItemLedgerForSaleReturnPrint, in hID order. They are loaded just before a
    ''' text-mode or Windows credit-note print.
    ''' </summary>
    Private obsReportItemLedger As New BindingSource
    ''' <summary>
    ''' Company row read only for the CrNote3 Crystal report. Its add3, add4, dl_no and tin values
    ''' are passed to the report as parameters.
    ''' </summary>
    Private obsCompany As New BindingSource
    Private oACC1 As New oAccounts
    Private strhGUID As String = ""
    Private strJournalGUID As String = ""
    ''' <summary>
    ''' Set by OpenDetails from the current header before the item dialog opens, so the navigator
    ''' can return to the same hID with GotoID after EditSales.
    ''' </summary>
    Private lnJournal_hID As Integer = 0
    Private lnVoucherNo As Integer = 0
    ''' <summary>
    ''' Customer account id the caller may set before the form loads. Load narrows the list to this
    ''' customer's returns only when at least one of them exists; otherwise all sales returns are
    ''' shown.
    ''' </summary>
    Dim _myCustomerID As Integer = 0

    ''' <summary>
    ''' Must be assigned before Load runs, because only Load reads the backing field when building
    ''' the navigator filter.
    ''' </summary>
    Public Property myCustomerID() As Integer
        Get
            Return _myCustomerID
        End Get
        Set(ByVal Value As Integer)
            _myCustomerID = Value
        End Set
    End Property
    ''' <summary>
    ''' Sets up buttons, permissions, the account list and all bindings, then refreshes the
    ''' navigator. Add, edit, delete and find are enabled here by the sales roles, and the oAEM1
    ''' Before handlers check the separate sales-return roles again before going ahead.
    ''' </summary>
    Private Sub frmSerViceReturn_DE() Handles Me.DE

        Try
            Me.CancelButton = btnExit

            With oAEM1
                .setTagInvert(btnFind)
                .setTagInvert(btnPrint)
                .setTagInvert(btnOpenDetails)

                .SaveButtonCaption = "&Save"

                ' Hands oAEM1 the form and its add, edit, delete and exit buttons, which its mode
                ' changes then act on.
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True

            End With


            '' Button EnableDisable 
            btnAdd.Enabled = LocalUsrRole.AddSales
            btnEdit.Enabled = LocalUsrRole.EditSales
            btnDelete.Enabled = LocalUsrRole.DeleteSales

            btnFind.Enabled = LocalUsrRole.FindSales

            With cboCrAc
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' Credit account candidates: ledger rows with is_ledger below 2 that are active
                ' and in one of four primary levels, sorted by name. No item is selected
                ' afterwards, so BeforeSave makes the user pick one. lblVendor_DoubleClick reloads
                ' the same query, so the two must be kept in step.
                .DataSource = openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID = 36 OR PrimaryLavelID=38 OR PrimaryLavelID=27) ORDER BY nm")
                .SelectedIndex = -1

            End With
            ' Gives the adjusted-bill source its REFERANCE column before any record is shown, so
            ' binding lblAdjustedBill to it does not fail.
            obsAdjustedBillRef.DataSource = openQuery("SELECT '' AS REFERANCE FROM AdjustedReturn WHERE 1=0")

            ''
            ' Build Binding
            ''
            dtJournalDt.SetBind(obs, "journal_dt")
            txtVouNum.SetBind(obs, "voucher_id")
            txtDrAmt.SetBind(obs, "dr_amt")
            ' Bound through SelectedValue, so the stored CrAccID selects the list entry whose hID
            ' matches. An id missing from the filtered account list leaves the combo without a
            ' match.
            cboCrAc.SetBind(obs, "CrAccID", "SelectedValue")
            txtNarration.SetBind(obs, "journal_remarks")

            txtName.SetBind(obs1, "T1")
            txtAddress.SetBind(obs1, "T11")
            txtAddDescription.SetBind(obs1, "AddDescription")
            txtAddAmt.SetBind(obs1, "AddAmt")
            txtLessDescription.SetBind(obs1, "LessDescription")
            txtLessAmt.SetBind(obs1, "LessAmt")
            txtRoundOffAmt.SetBind(obs1, "RoundOffAmt")
            txtGrossSales.SetBind(obs1, "GrossAmt")

            ' is_memo is stored as the combo's index. Add mode defaults it to 1, and only a value
            ' of 0 makes navigation look up an adjusted bill reference.
            cboMemo.SetBind(obs, "is_memo", "SelectedIndex")
            lblAdjustedBill.SetBind(obsAdjustedBillRef, "REFERANCE")

            txtCess.SetBind(obsTotal, "TotCess")
            txtVAT.SetBind(obsTotal, "TotTax")


            RecNavigator1.DeRefresh()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the navigator filter. A count query first checks whether any sales-return journal has
    ''' CrAccID equal to myCustomerID. If so, the filter adds that account; if not, every sales
    ''' return is listed. With the default of 0, the list narrows only if some journal row carries
    ''' CrAccID 0.
    ''' </summary>
    Private Sub JournalEntry_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Try
            Dim CHK As Integer = 0
            CHK = Run.GetValue("SELECT COUNT(CrAccID) FROM journal WHERE dr_side=1 AND entryScreen='SalesReturn'  AND EntryType='SalesReturn' AND CrAccID=" & _myCustomerID.ToString)
            With RecNavigator1
                .SetConnString()
                If CHK > 0 Then
                    .TableParent.Filter = "dr_side=1 AND entryScreen='SalesReturn'  AND EntryType='SalesReturn' AND CrAccID=" & _myCustomerID.ToString
                Else
                    .TableParent.Filter = "dr_side=1 AND entryScreen='SalesReturn'  AND EntryType='SalesReturn'"
                End If
                ' Applies the filter just set and loads journal rows into obs keyed by hID.
                ' btnFilter_Click repeats this same filter-then-SetPARENT pair.
                .SetPARENT(obs, "journal", "hID")
            End With

            With DataGridView1
                .ScrollBars = ScrollBars.Vertical

                .ReadOnly = True
                .AlternatingRowOn = True

                With .RowHeades
                    .RowNumbersOn = True
                    .HeadersWidth = 45
                End With

            End With

            With DataGridView1.ColDisplay
                ' Twelve captions and twelve widths, matching the twelve columns of the ItemLedger
                ' grid query used in add mode, navigation and Shown.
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

            DataGridView1.Font = New Font(DataGridView1.Font.FontFamily, 12)
            DataGridView1.ColHeades.HeadersHeight = 30

            ' Formats are set by column position in that query's select order: 2 to 4 are the
            ' quantities (one decimal), 6 and 7 MRP and rate, 8 tax percent (three decimals), 9
            ' item discount, 10 trade discount and 11 net amount. Columns 0, 1 and 5 are text.
            ' Reordering the select list changes which format each value gets.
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
    ''' Runs after every mode change and keeps the derived fields read-only. Their values come only
    ''' from code: OpenDetails and the amount Validated handler. cboMemo can be re-enabled only by
    ''' double-clicking lblFinalised in add or edit mode.
    ''' </summary>
    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        cboMemo.Enabled = False
        txtDrAmt.Enabled = False
        txtVAT.Enabled = False
        txtCess.Enabled = False
        txtRoundOffAmt.Enabled = False

    End Sub

    ''' <summary>
    ''' Cancels the delete when the user lacks the sales-return delete role or no record is shown.
    ''' It also cancels when ItemTran still holds rows for this journalGUID, so a return can be
    ''' deleted only once it has no item transactions.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        If LocalUsrRole.DeleteSalesReturn = False Then
            MessageBox.Show("You are not authorised to delete sales return")
            e.Cancel = True
            Exit Sub
        End If

        Try
            Dim CHK As Integer = 0
            If obs.Count > 0 Then
                ' The GUID goes through oLIB.Strings.ToSave before being joined into the query
                ' text, as in every journalGUID filter this form builds.
                CHK = Run.GetValue("SELECT COUNT(journalGUID) FROM ItemTran WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))
                If CHK > 0 Then
                    Msg.Show("Transaction present purchase delete not possible", Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.StopIcon)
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
    ''' In add mode it clears the grid to an empty result with the same columns, places the default
    ''' date inside the company year, sets memo index 1 and leaves the account unselected. In both
    ''' add and edit, the voucher number, debit amount and gross boxes are disabled.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit

        Try

            If oAEM1.addmode Then

                lblAdjustedBill.Text = ""
                DataGridView1.DataSource = openQuery("select nm AS 'Item',batch AS 'Batch',qty AS qty,freeqty AS free,totqty AS 'Tot Qty',UnitSymbol,mrpall AS MRP,billRate AS 'Rate',taxPercent AS 'Tax%',idiscPercent,TradeDiscPercent,netAmt AS 'Net Amount' from ItemLedger WHERE 1 = 0", eConnString.BussinessOrData)

                ' Moves the default date into the company's open period. For example, a default
                ' before OpeningDt becomes OpeningDt, one after ClosingDt becomes ClosingDt, and
                ' one inside the range is kept.
                If Master.Default_dt >= Company.OpeningDt And Master.Default_dt <= Company.ClosingDt Then
                    dtJournalDt.Value = Master.Default_dt
                ElseIf Master.Default_dt < Company.OpeningDt Then
                    dtJournalDt.Value = Company.OpeningDt
                ElseIf Master.Default_dt > Company.ClosingDt Then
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
    ''' Checks in a fixed order: date present, credit account chosen, date within the company
    ''' period. The first failure shows its message, moves focus to the control at fault and cancels
    ''' the save through e.Cancel = Not y.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim y As Boolean = False
            If isNullDate(dtJournalDt.Value) Then
                Msg.Show("Date Blank", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.StopIcon)
                y = False
                dtJournalDt.Focus()
            ElseIf cboCrAc.SelectedIndex = -1 Then
                Msg.Show("Cr A/C Blank", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.StopIcon)
                y = False
                cboCrAc.Focus()
            ElseIf dtJournalDt.Value < Company.OpeningDt Or dtJournalDt.Value > Company.ClosingDt Then
                Msg.Show("Date beyond limit", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.StopIcon)
                y = False
                dtJournalDt.Focus()
            Else
                y = True
            End If
            e.Cancel = Not y

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the header and detail data of a new return through usp_AddPurchaseSale. Item lines
    ''' are added later through OpenDetails, so at this point the debit and tax amounts are usually
    ''' what the disabled boxes hold. Afterwards focus moves to btnOpenDetails, the next step.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave

        Try

            ' 1.0 Create param list 
            Dim p As List(Of System.Data.SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)

            ' 2.0 populate with parameter 
            Dim p1 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim p2 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.VarChar, txtVouNum.Text.ToString.Trim, ParameterDirection.Input)

            Dim p3 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@EntryType", SqlDbType.NVarChar, "SalesReturn", ParameterDirection.Input)
            Dim p4 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)
            ' The debit account is fixed at id 29 for every return; only the credit account comes
            ' from the user's choice.
            Dim p5 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 29, ParameterDirection.Input)
            Dim p6 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue, ParameterDirection.Input)
            Dim p7 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Text, ParameterDirection.Input)
            Dim p8 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            Dim p9 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "SalesReturn", ParameterDirection.Input)
            Dim p10 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@isprinted", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim p11 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.Char, txtAddDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim p12 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.Char, txtLessDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim p13 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, update_by.ToString, ParameterDirection.Input)
            Dim p14 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Money, txtAddAmt.Value.ToString, ParameterDirection.Input)
            Dim p15 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Money, txtLessAmt.Value.ToString, ParameterDirection.Input)
            Dim p16 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Money, txtRoundOffAmt.Value.ToString, ParameterDirection.Input)
            Dim p17 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Money, txtVAT.Value.ToString, ParameterDirection.Input)
            Dim p18 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ID1", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim p19 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, txtName.Text, ParameterDirection.Input)
            Dim p20 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T11", SqlDbType.VarChar, txtAddress.Text, ParameterDirection.Input)
            ' The memo combo's index is sent as the bit value, matching how is_memo is bound.
            Dim p21 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, cboMemo.SelectedIndex, ParameterDirection.Input)
            Dim p22 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AdjDescription", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim p23 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AdjAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim p24 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AdjReferance", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim p25 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Money, txtCess.Value.ToString, ParameterDirection.Input)

            ' These trailing parameters are always sent empty or zero.
            Dim p26 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T2", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim p27 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T3", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim p28 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@D2", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim p29 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@N2", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim p30 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ID2", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim p31 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)

            p.Add(p1)
            p.Add(p2)
            p.Add(p3)
            p.Add(p4)
            p.Add(p5)
            p.Add(p6)
            p.Add(p7)
            p.Add(p8)
            p.Add(p9)
            p.Add(p10)
            p.Add(p11)
            p.Add(p12)
            p.Add(p13)
            p.Add(p14)
            p.Add(p15)
            p.Add(p16)
            p.Add(p17)
            p.Add(p18)
            p.Add(p19)
            p.Add(p20)
            p.Add(p21)
            p.Add(p22)
            p.Add(p23)
            p.Add(p24)
            p.Add(p25)
            p.Add(p26)
            p.Add(p27)
            p.Add(p28)
            p.Add(p29)
            p.Add(p30)
            p.Add(p31)

            ' 3 Run 
            oSQL.Paramertic.RunStored("usp_AddPurchaseSale", eConnString.BussinessOrData, p)
            ' Check return 
            If p(0).SqlValue = System.Data.SqlTypes.SqlBoolean.False Then
                MessageBox.Show(p(2).Value.ToString)
            Else

            End If
            btnOpenDetails.Select()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Cancels the edit when the user lacks the sales-return edit role or there is no record. It
    ''' also cancels when any journalDetails row has this journalGUID as its AdjReferance, meaning
    ''' the return has already been adjusted against another entry.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit

        If LocalUsrRole.EditSalesReturn = False Then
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

            If Run.IsValuePresent("journalDetails", "AdjReferance", obs.Current("JournalGUID").ToString) Then
                MessageBox.Show("Already adjusted edit not possible")
                e.Cancel = True
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Edit-mode saves go straight to EditSales, the same routine OpenDetails uses after item
    ''' entry.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        EditSales()
    End Sub

    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then calls usp_DeleteJournal with the user id and the current
    ''' journalGUID. A false status flag shows the procedure's message. BeforeDel has already
    ''' refused records that still have item transactions.
    ''' </summary>
    Private Sub oAEM1_OnDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try

            Dim msg1 As String = "Want to delete this transsaction"
            Msg.FontSize = 12.0F
            Msg.FillColor = Color.FromArgb(214, 227, 250)
            Dim y As Boolean = (Msg.Show(msg1 + "?",
                                     Text, Msg.eMsgBtns.YesNo, Msg.eMsgIcon.Question) = eYesNoANS.YES)
            If y Then

                ' 1.0 Create param list 
                Dim p As List(Of System.Data.SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)

                ' 2.0 populate with parameter 
                Dim p1 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, update_by.ToString, ParameterDirection.Input)
                Dim p2 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, obs.Current("journalGUID").ToString, ParameterDirection.Input)

                p.Add(p1)
                p.Add(p2)

                ' 3 Run 
                oSQL.Paramertic.RunStored("usp_DeleteJournal", eConnString.BussinessOrData, p)
                ' Check return 
                If p(0).SqlValue = System.Data.SqlTypes.SqlBoolean.False Then
                    MessageBox.Show(p(2).Value.ToString)
                Else

                End If

            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Right-click print always previews CreditNoteWholeSale.rpt, filtered on the current journal
    ''' hID, whatever the printer and credit-note options are. A left click goes to btnPrint_Click
    ''' instead.
    ''' </summary>
    Private Sub btnPrint_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnPrint.MouseDown
        If e.Button = MouseButtons.Right Then
            If LocalUsrRole.PrintSalesReturn = False Then
                MessageBox.Show("You are not authorised to print sales return")
                Exit Sub
            End If

            Try

                If obs.Count > 0 Then

                    Dim a As New ArrayList()
                    Dim Tot As Decimal = 0
                    Tot = Val(txtGrossSales.Value)

                    If Tot.ToString.Length > 0 Then
                        Dim crw As New sCrystalAttribs : crw.SetDefault()
                        crw.WinTitle = "Credit Note"
                        crw.DisplayGroupTree = False
                        crw.ShowGroupTreeButton = False
                        HisabSAP.Reports.Preview("CreditNoteWholeSale.rpt", crw, "{journal.hID} = " & obs.Current("hID").ToString, a)
                    Else
                        MessageBox.Show("No record")
                    End If
                Else
                    MessageBox.Show("No record")
                End If


            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        Else

        End If

    End Sub

    ''' <summary>
    ''' Chooses the print route from the PrinterType and CrNote options. DMP80 with CrNote1 or
    ''' CrNote2 uses the text-mode printer class and also passes the adjusted-bill text. Laser with
    ''' CrNote1, CrNote2 or CrNote4 uses the Windows printer class only when print lines exist.
    ''' Laser with CrNote3 previews a Crystal report. Any other combination prints nothing.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        If LocalUsrRole.PrintSalesReturn = False Then
            MessageBox.Show("You are not authorised to print sales return")
            Exit Sub
        End If

        Try
            If obs.Count > 0 Then

                Dim a As New ArrayList()
                Dim Tot As Decimal = 0
                Tot = Val(txtGrossSales.Value)
                If Tot.ToString.Length > 0 Then


                    If oOPTION1.PrinterType.Trim = "DMP80" And oOPTION1.CrNote.Trim = "CrNote1" Then
                        Dim x As New oReports.DOS
                        ' Print lines are loaded in hID order, the same order the grid shows, and
                        ' the whole obs and obs1 sources are passed along with the GUID.
                        obsReportItemLedger.DataSource = openQuery("select * from ItemLedgerForSaleReturnPrint WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & " ORDER BY hID", eConnString.BussinessOrData)
                        x.CrNote1(obs.Current("journalGUID").ToString, obs, obs1, obsReportItemLedger, lblAdjustedBill.Text)
                    ElseIf oOPTION1.PrinterType.Trim = "DMP80" And oOPTION1.CrNote.Trim = "CrNote2" Then
                        Dim x As New oReports.DOS
                        obsReportItemLedger.DataSource = openQuery("select * from ItemLedgerForSaleReturnPrint WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & " ORDER BY hID", eConnString.BussinessOrData)
                        x.CrNote2(obs.Current("journalGUID").ToString, obs, obs1, obsReportItemLedger, lblAdjustedBill.Text)

                    ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.CrNote.Trim = "CrNote1" Then
                        Dim x As New oReports.WIN
                        obsReportItemLedger.DataSource = openQuery("select * from ItemLedgerForSaleReturnPrint WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & " ORDER BY hID", eConnString.BussinessOrData)

                        If obsReportItemLedger.Count > 0 Then
                            x.SaleReturn1(obs.Current("journalGUID").ToString, obs, obs1, obsReportItemLedger)
                        End If
                    ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.CrNote.Trim = "CrNote2" Then
                        Dim x As New oReports.WIN
                        obsReportItemLedger.DataSource = openQuery("select * from ItemLedgerForSaleReturnPrint WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & " ORDER BY hID", eConnString.BussinessOrData)

                        If obsReportItemLedger.Count > 0 Then
                            x.SaleReturn2(obs.Current("journalGUID").ToString, obs, obs1, obsReportItemLedger)
                        End If

                    ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.CrNote.Trim = "CrNote4" Then
                        Dim x As New oReports.WIN
                        obsReportItemLedger.DataSource = openQuery("select * from ItemLedgerForSaleReturnPrint WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & " ORDER BY hID", eConnString.BussinessOrData)

                        If obsReportItemLedger.Count > 0 Then
                            x.SaleReturn4(obs.Current("journalGUID").ToString, obs, obs1, obsReportItemLedger)
                        End If

                    ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.CrNote.Trim = "CrNote3" Then
                        Try

                            Dim a1 As New ArrayList()
                            Dim crw As New sCrystalAttribs : crw.SetDefault()
                            ' The Crystal route runs only for a positive gross amount and for
                            ' business types 1, 2, 3, 4 or 6. Other types fall through without any
                            ' message.
                            If txtGrossSales.Value > 0 Then
                                crw.WinTitle = "Sales Return"
                                crw.DisplayGroupTree = False
                                crw.ShowGroupTreeButton = False
                                If oOPTION1.BusinessType = 1 Or oOPTION1.BusinessType = 2 Or oOPTION1.BusinessType = 3 Or oOPTION1.BusinessType = 4 Or oOPTION1.BusinessType = 6 Then
                                    obsCompany.DataSource = openQuery("SELECT * FROM company")
                                    ' The report receives these company fields as an ordered list
                                    ' (add3, add4, dl_no, tin), so their order must match the
                                    ' report's parameters.
                                    a1.Add(obsCompany.Current("add3").ToString)
                                    a1.Add(obsCompany.Current("add4").ToString)
                                    a1.Add(obsCompany.Current("dl_no").ToString)
                                    a1.Add(obsCompany.Current("tin").ToString)
                                    ' The record filter matches
                                    ' ItemLedgerForSaleReturnPrint.journalID to the header hID,
                                    ' not to the GUID.
                                    HisabSAP.Reports.Preview("SalesReturnInvoice.rpt", crw, "{ItemLedgerForSaleReturnPrint.journalID} = " & obs.Current("hID").ToString, a1)
                                    MyBase.Focus()
                                Else
                                End If
                            Else
                                MessageBox.Show("No record")
                            End If

                        Catch ex As Exception
                            HisabError.clsCommon.ShowError(ex)
                        End Try

                    End If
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
    ''' Opens the customer form for the selected account, or blank if none is selected, so accounts
    ''' can be added or changed. It then reloads the account list with the same query as the set-up
    ''' code, so new or renamed accounts appear, and restores the earlier selection.
    ''' </summary>
    Private Sub lblVendor_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblVendor.DoubleClick
        Dim cboVendorHid As Integer = 0

        If cboCrAc.SelectedValue > 0 Then
            cboVendorHid = cboCrAc.SelectedValue

        Else
            cboVendorHid = 0
        End If
        Try
            Dim frm As New frmCustomer
            If cboCrAc.SelectedValue > 0 Then
                frm.myAccID = cboCrAc.SelectedValue
            End If
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
            cboCrAc.DataSource = openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID = 36 OR PrimaryLavelID=38 OR PrimaryLavelID=27) ORDER BY nm")
            If cboVendorHid = 0 Then
                cboCrAc.SelectedIndex = -1
            Else
                cboCrAc.SelectedValue = cboVendorHid
            End If
            cboCrAc.SelectedValue = cboVendorHid
            Me.Refresh()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Right-click version of btnOpenDetails_Click with the same gates: a record must exist, its
    ''' CrAccID must be above zero, and it must not already be adjusted.
    ''' </summary>
    Private Sub btnOpenDetails_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnOpenDetails.MouseDown
        If e.Button = MouseButtons.Right Then

            If obs.Count > 0 Then
                If obs.Current("CrAccID") <= 0 Then
                    Exit Sub
                End If

            Else
                Exit Sub
            End If
            If Run.IsValuePresent("journalDetails", "AdjReferance", obs.Current("JournalGUID").ToString) Then
                MessageBox.Show("Already adjusted edit not possible")
                Exit Sub
            End If
            OpenDetails()
        End If
    End Sub

    ''' <summary>
    ''' Item entry is allowed only for a saved header with a credit account above zero. A return
    ''' referenced as AdjReferance in journalDetails is blocked, the same check BeforeEdit makes.
    ''' </summary>
    Private Sub btnOpenDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenDetails.Click
        If obs.Count > 0 Then
            If obs.Current("CrAccID") <= 0 Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If


        If Run.IsValuePresent("journalDetails", "AdjReferance", obs.Current("JournalGUID").ToString) Then
            MessageBox.Show("Already adjusted edit not possible")
            Exit Sub
        End If

        OpenDetails()
    End Sub

    ''' <summary>
    ''' Reloads every source tied to the new current header. The adjusted-bill reference is looked
    ''' up only when the grouped gross is positive and is_memo is 0, and CONVERT style 103 writes
    ''' BillDate as dd/mm/yyyy. For example, a memo return or one without totals gets the empty
    ''' REFERANCE set. With no record at all, each source gets an empty result with the right
    ''' columns, so bound controls clear instead of keeping old values. Shown repeats this logic, so
    ''' the two must change together.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation


        Try
            If obs.Count > 0 Then
                obs1.DataSource = openQuery("SELECT * FROM journalDetails WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))
                DataGridView1.DataSource = openQuery("select nm AS 'Item',batch AS 'Batch',qty AS qty,freeqty AS free,totqty AS 'Tot Qty',UnitSymbol,mrpall AS MRP,billRate AS 'Rate',taxPercent AS 'Tax%',idiscPercent,TradeDiscPercent,netAmt AS 'Net Amount' from ItemLedger WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & " ORDER BY hID", eConnString.BussinessOrData)
                obsTotal.DataSource = openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))

                If obsTotal.Count > 0 Then
                    If obsTotal.Current("TotGross") > 0 Then
                        obsItemTran.DataSource = openQuery("SELECT SUM(SignedAmt) AS SalesAmt,SUM(TaxAmt) AS VAT FROM ItemLedger WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))
                        If obs.Current("is_memo") = 0 Then
                            obsAdjustedBillRef.DataSource = openQuery("SELECT 'Bill No : ' + CONVERT(varchar(15), BillNo) + '  Bill Date : '+ CONVERT(varchar(12), BillDate, 103) AS REFERANCE FROM AdjustedReturn WHERE journalGUID = " + oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))
                            If obsAdjustedBillRef.Count = 0 Then
                                obsAdjustedBillRef.DataSource = openQuery("SELECT '' AS REFERANCE FROM AdjustedReturn WHERE 1=0")
                            End If
                        Else
                            obsAdjustedBillRef.DataSource = openQuery("SELECT '' AS REFERANCE FROM AdjustedReturn WHERE 1=0")
                        End If
                    Else
                        obsItemTran.DataSource = openQuery("SELECT SUM(SignedAmt) AS SalesAmt,SUM(TaxAmt) AS VAT FROM ItemLedger WHERE 1=0")
                        obsAdjustedBillRef.DataSource = openQuery("SELECT '' AS REFERANCE FROM AdjustedReturn WHERE 1=0")
                    End If
                Else
                    obsItemTran.DataSource = openQuery("SELECT SUM(SignedAmt) AS SalesAmt,SUM(TaxAmt) AS VAT FROM ItemLedger WHERE 1=0")
                    obsAdjustedBillRef.DataSource = openQuery("SELECT '' AS REFERANCE FROM AdjustedReturn WHERE 1=0")
                End If
            Else
                obs1.DataSource = openQuery("SELECT * FROM journalDetails WHERE 1 = 0")
                DataGridView1.DataSource = openQuery("select nm AS 'Item',batch AS 'Batch',qty AS qty,freeqty AS free,totqty AS 'Tot Qty',UnitSymbol,mrpall AS MRP,billRate AS 'Rate',taxPercent AS 'Tax%',idiscPercent,TradeDiscPercent,netAmt AS 'Net Amount' from ItemLedger WHERE 1 = 0", eConnString.BussinessOrData)
                obsTotal.DataSource = openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE 1 = 0 ")

                obsAdjustedBillRef.DataSource = openQuery("SELECT '' AS REFERANCE FROM AdjustedReturn WHERE 1=0")
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Shared by the add, less and round-off boxes. It forces the less amount negative, then
    ''' recomputes round-off and gross, replacing any typed round-off. Example: debit 100.40, tax
    ''' 18.07, add 0, less 5 (becomes -5), cess 0 gives x = 113.47, rounded to 113, round-off -0.47
    ''' and gross 113.00.
    ''' </summary>
    Private Sub txtAddAmt_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddAmt.Validated, txtLessAmt.Validated, txtRoundOffAmt.Validated

        Try
            If txtLessAmt.Value > 0 Then
                txtLessAmt.Text = -1 * txtLessAmt.Value
            End If

            Dim x As Decimal = 0
            Dim y As Decimal = 0

            x = txtDrAmt.Value + txtVAT.Value + txtAddAmt.Value + txtLessAmt.Value + txtCess.Value
            ' Math.Round on a Decimal rounds halves to the nearest even number, so a total of
            ' 112.50 gives a round-off of -0.50, while 113.50 gives +0.50.
            y = Math.Round(x)
            txtRoundOffAmt.Text = y - x
            ' Gross includes the round-off, so it always comes out as the whole number found
            ' above.
            txtGrossSales.Text = txtDrAmt.Value + txtVAT.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value + txtCess.Value

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try


    End Sub

    ''' <summary>
    ''' After an account is chosen, it copies the account's nm into the name box and its identifier
    ''' into the address box from AccountsList. A database null identifier turns into an empty
    ''' string through ToString, so the address is blanked.
    ''' </summary>
    Private Sub cboCrAc_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCrAc.Validated
        Try


            If cboCrAc.SelectedIndex > -1 Then
                txtName.Text = Run.GetValue("SELECT nm FROM AccountsList WHERE hID = " + cboCrAc.SelectedValue.ToString)
                Dim x As Object = Run.GetValue("SELECT identifier FROM AccountsList WHERE hID = " + cboCrAc.SelectedValue.ToString)
                If x.ToString.Length > 0 Then
                    txtAddress.Text = x.ToString
                Else
                    txtAddress.Text = ""
                End If
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the journals matching the navigator's current filter, including any customer filter,
    ''' sorted by date, and searches them by account name. The hID column has width 0, so it is
    ''' hidden but still returned. A positive id moves the navigator to that record.
    ''' </summary>
    Private Sub btnFind_Click(sender As System.Object, e As System.EventArgs) Handles btnFind.Click
        If LocalUsrRole.FindSalesReturn = False Then
            MessageBox.Show("You are not authorised to find sales return")
            Exit Sub
        End If

        Try
            ZENVAREX.Dialogs.ListBrow.WindowSize = New Size(800, 500)
            ZENVAREX.Dialogs.ListBrow.CaptionList = "Date,Voucher,Name,Pending,Remarks,ID"
            ZENVAREX.Dialogs.ListBrow.WidthList = "100,100,300,60,230,0"
            ZENVAREX.Dialogs.ListBrow.CloseSupportForFilteredBlank = True
            ZENVAREX.Dialogs.ListBrow.BinarySearch = True

            Dim strsql As String = "SELECT journal_dt,voucher_id,dbo.acclist.nm as CrAccNm,is_memo,journal_remarks,journal.hID" & _
                                    " FROM journal LEFT OUTER JOIN  dbo.acclist ON dbo.journal.CrAccID = acclist.hID" & _
                                    " WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY journal_dt"
            Dim ObjID = ZENVAREX.Dialogs.ListBrow.Show(strsql, "hID", "CrAccNm", "Sales Return List")

            If ObjID IsNot Nothing Then
                If ObjID > 0 Then
                    With RecNavigator1
                        .GotoID(ObjID)
                    End With
                End If
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Right-click form of Find: the same query and columns, but searched by voucher_id instead of
    ''' account name.
    ''' </summary>
    Private Sub btnFind_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles btnFind.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then

            ZENVAREX.Dialogs.ListBrow.WindowSize = New Size(800, 500)
            ZENVAREX.Dialogs.ListBrow.CaptionList = "Date,Voucher,Name,Pending,Remarks,ID"
            ZENVAREX.Dialogs.ListBrow.WidthList = "100,100,300,60,230,0"
            ZENVAREX.Dialogs.ListBrow.CloseSupportForFilteredBlank = True
            ZENVAREX.Dialogs.ListBrow.BinarySearch = True

            Dim strsql As String = "SELECT journal_dt,voucher_id,dbo.acclist.nm as CrAccNm,is_memo,journal_remarks,journal.hID" & _
                                    " FROM journal LEFT OUTER JOIN  dbo.acclist ON dbo.journal.CrAccID = acclist.hID" & _
                                    " WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY journal_dt"
            Dim ObjID = ZENVAREX.Dialogs.ListBrow.Show(strsql, "hID", "voucher_id", "Sales Return List by Voucher No")

            If ObjID > 0 Then
                With RecNavigator1
                    .GotoID(ObjID)
                End With
            End If

        End If
    End Sub


    ''' <summary>
    ''' Writes the header and detail fields back through usp_EditPurchaseSale for the row identified
    ''' by the current journalGUID. It is called from OnEditSave and after item entry in
    ''' OpenDetails, so obs must still be positioned on the record being edited. Unlike the add
    ''' path, the date goes as DateTime and the tax amount as Decimal taken from the text box. The
    ''' status flag and message come back in the same list positions.
    ''' </summary>
    Private Sub EditSales()
        Try
            ' 1.0 Create param list 
            Dim p As List(Of System.Data.SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)

            ' 2.0 populate with parameter 
            Dim p1 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.DateTime, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim p2 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.VarChar, txtVouNum.Text, ParameterDirection.Input)

            Dim p3 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "SalesReturn", ParameterDirection.Input)
            Dim p4 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)
            Dim p5 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 29, ParameterDirection.Input)
            Dim p6 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim p7 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Text, ParameterDirection.Input)
            Dim p8 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            Dim p9 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "SalesReturn", ParameterDirection.Input)
            Dim p10 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.Char, txtAddDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim p11 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.Char, txtLessDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim p12 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, update_by.ToString, ParameterDirection.Input)
            Dim p13 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Money, txtAddAmt.Value.ToString, ParameterDirection.Input)
            Dim p14 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Money, txtLessAmt.Value.ToString, ParameterDirection.Input)
            Dim p15 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Money, txtRoundOffAmt.Value.ToString, ParameterDirection.Input)
            Dim p16 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, txtVAT.Text, ParameterDirection.Input)
            Dim p17 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ID1", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim p18 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, txtName.Text, ParameterDirection.Input)
            Dim p19 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T11", SqlDbType.VarChar, txtAddress.Text, ParameterDirection.Input)
            Dim p20 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, cboMemo.SelectedIndex, ParameterDirection.Input)
            Dim p21 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AdjDescription", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim p22 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AdjAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim p23 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AdjReferance", SqlDbType.Char, "", ParameterDirection.Input)
            Dim p24 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Money, txtCess.Value.ToString, ParameterDirection.Input)

            ' Selects which journal the procedure updates, taken from the current header row
            ' rather than from any field on the screen.
            Dim p25 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, obs.Current("journalGUID").ToString, ParameterDirection.Input)

            Dim p26 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T2", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim p27 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T3", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim p28 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@D2", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim p29 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@N2", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim p30 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ID2", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim p31 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)

            p.Add(p1)
            p.Add(p2)
            p.Add(p3)
            p.Add(p4)
            p.Add(p5)
            p.Add(p6)
            p.Add(p7)
            p.Add(p8)
            p.Add(p9)
            p.Add(p10)
            p.Add(p11)
            p.Add(p12)
            p.Add(p13)
            p.Add(p14)
            p.Add(p15)
            p.Add(p16)
            p.Add(p17)
            p.Add(p18)
            p.Add(p19)
            p.Add(p20)
            p.Add(p21)
            p.Add(p22)
            p.Add(p23)
            p.Add(p24)
            p.Add(p25)

            p.Add(p26)
            p.Add(p27)
            p.Add(p28)
            p.Add(p29)
            p.Add(p30)
            p.Add(p31)

            ' 3 Run 
            oSQL.Paramertic.RunStored("usp_EditPurchaseSale", eConnString.BussinessOrData, p)

            ' Check return 
            If p(0).SqlValue = System.Data.SqlTypes.SqlBoolean.False Then
                MessageBox.Show(p(2).Value.ToString)
            Else

            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try


    End Sub

    Private Sub dtJournalDt_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtJournalDt.Validated

    End Sub
    ''' <summary>
    ''' Shows the customer route chooser in "Sales Return" mode and returns its choice after the
    ''' dialog closes. It returns Nothing if an error was shown.
    ''' </summary>
    Private Function ShowCustomerList() As String
        Try
            Dim choice As New CustomerListRoute()
            choice.myEntryMode = "Sales Return"
            choice.ShowDialog()
            choice.Close()
            Return choice.myChoice
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Moves focus to btnEdit once the memo combo is left.
    ''' </summary>
    Private Sub cboMemo_LostFocus(sender As Object, e As EventArgs) Handles cboMemo.LostFocus
        btnEdit.Select()
    End Sub
    ''' <summary>
    ''' The only way cboMemo becomes editable: double-clicking the label enables it in add or edit
    ''' mode and disables it otherwise.
    ''' </summary>
    Private Sub lblFinalised_DoubleClick(sender As Object, e As EventArgs) Handles lblFinalised.DoubleClick
        If oAEM1.addmode = True Or oAEM1.editmode = True Then
            cboMemo.Enabled = True
        Else
            cboMemo.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Full item-entry cycle. It stores the current ids, fades this form to 0.1 opacity and opens
    ''' frmServiceRetuTran modally with the GUID, hID, customer and date. Afterwards it restores the
    ''' form, reloads the grouped totals, recomputes debit, tax, cess, round-off and gross, saves
    ''' them with EditSales and returns to the same record. Exceptions raised by the dialog itself
    ''' are ignored.
    ''' </summary>
    Private Sub OpenDetails()

        Try

            RecNavigator1.Refresh()
            Try
                ' If reading these fields fails, the values are shown in a message and the method
                ' goes on with whatever the three fields held before.
                lnJournal_hID = obs.Current("hID")
                lnVoucherNo = obs.Current("voucher_no")
                strhGUID = obs.Current("journalGUID").ToString

            Catch
                MessageBox.Show("hID = " & obs.Current("hID").ToString & " Voucher No : " & obs.Current("voucher_no").ToString)
            End Try
            If obs.Count > 0 Then
                Dim ObjID1 As Integer
                ObjID1 = obs.Current("hID")
                Opacity = 0.1

                Dim item = New frmServiceRetuTran
                item.Text = "Sales Return :: " + cboCrAc.Text + " :: Bill No :: " + txtVouNum.Text
                item.myHguid = obs.Current("journalGUID").ToString
                item.myJournalID = CInt(obs.Current("hID").ToString)
                item.myCustomerID = CInt(obs.Current("CrAccID").ToString)
                item.myJournalDate = CDate(obs.Current("journal_dt"))


                Try
                    item.ShowDialog()
                    item.Dispose()
                Catch ex As Exception

                End Try


                Activate()
                Opacity = 1
                obsTotal.DataSource = openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))

                If obsTotal.Count > 0 Then
                    Dim TotDrAmt As Decimal = 0
                    Dim TotalBillAmt As Decimal = 0
                    ' Null totals from the grouped view become 0 so the arithmetic below works on
                    ' a journal with no item transactions.
                    txtDrAmt.Text = IIf(IsDBNull(obsTotal.Current("TotGross")), 0, obsTotal.Current("TotGross"))
                    txtVAT.Text = IIf(IsDBNull(obsTotal.Current("TotTax")), 0, obsTotal.Current("TotTax"))
                    txtCess.Text = IIf(IsDBNull(obsTotal.Current("TotCess")), 0, obsTotal.Current("TotCess"))
                    ' Same rounding rule as the amount Validated handler. Example: gross 250.00,
                    ' tax 45.00, cess 0, add 0, less -0.60 gives 294.40, rounded to 294, so
                    ' round-off is -0.40 and gross 294.00.
                    TotDrAmt = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value
                    TotalBillAmt = Math.Round(TotDrAmt)
                    txtRoundOffAmt.Text = TotalBillAmt - TotDrAmt
                    txtGrossSales.Text = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value
                Else
                    txtDrAmt.Text = 0
                    txtVAT.Text = 0
                    txtCess.Text = 0
                    txtRoundOffAmt.Text = 0.0R
                    txtGrossSales.Text = txtDrAmt.Value + txtVAT.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value

                End If

                Try
                    ' Writes the freshly computed amounts to the database, so the header matches
                    ' the item lines entered in the dialog.
                    EditSales()
                Catch ex As Exception
                    MessageBox.Show("Problem in EDIT. Please Open details and close again.")
                End Try

                With RecNavigator1
                    ' Goes back to the header captured before the dialog, after the refresh and
                    ' save.
                    .GotoID(lnJournal_hID)
                End With


            End If

            ZENVAREX.Memory.Clear()


        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Blocks add mode for users without the sales-return add role.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        If LocalUsrRole.AddSalesReturn = False Then
            MessageBox.Show("You are not authorised to add sales return")
            e.Cancel = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' The button caption holds the filter state. "Filter" narrows the navigator to the selected
    ''' account and needs a selection; "Remove Filter" goes back to all sales returns. Each branch
    ''' re-runs SetPARENT so obs reloads under the new filter, and Find then uses the same filter.
    ''' </summary>
    Private Sub btnFilter_Click(sender As System.Object, e As System.EventArgs) Handles btnFilter.Click
        If btnFilter.Text = "Filter" Then
            If cboCrAc.SelectedValue Is Nothing Then
                Exit Sub
            End If
            btnFilter.Text = "Remove Filter"
            With RecNavigator1
                .TableParent.Filter = "dr_side=1 AND entryScreen='SalesReturn'  AND EntryType='SalesReturn' AND crAccID=" + cboCrAc.SelectedValue.ToString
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
    ''' Loads the child sources for the record the form first shows, using the same branches as
    ''' RecNavigator1_AfterNavigation.
    ''' </summary>
    Private Sub frmSerViceReturn_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If obs.Count > 0 Then
            obs1.DataSource = openQuery("SELECT * FROM journalDetails WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))
            DataGridView1.DataSource = openQuery("select nm AS 'Item',batch AS 'Batch',qty AS qty,freeqty AS free,totqty AS 'Tot Qty',UnitSymbol,mrpall AS MRP,billRate AS 'Rate',taxPercent AS 'Tax%',idiscPercent,TradeDiscPercent,netAmt AS 'Net Amount' from ItemLedger WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & " ORDER BY hID", eConnString.BussinessOrData)
            obsTotal.DataSource = openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))

            If obsTotal.Count > 0 Then
                If obsTotal.Current("TotGross") > 0 Then
                    obsItemTran.DataSource = openQuery("SELECT SUM(SignedAmt) AS SalesAmt,SUM(TaxAmt) AS VAT FROM ItemLedger WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))
                    If obs.Current("is_memo") = 0 Then
                        obsAdjustedBillRef.DataSource = openQuery("SELECT 'Bill No : ' + CONVERT(varchar(15), BillNo) + '  Bill Date : '+ CONVERT(varchar(12), BillDate, 103) AS REFERANCE FROM AdjustedReturn WHERE journalGUID = " + oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))
                        If obsAdjustedBillRef.Count = 0 Then
                            obsAdjustedBillRef.DataSource = openQuery("SELECT '' AS REFERANCE FROM AdjustedReturn WHERE 1=0")
                        End If
                    Else
                        obsAdjustedBillRef.DataSource = openQuery("SELECT '' AS REFERANCE FROM AdjustedReturn WHERE 1=0")
                    End If
                Else
                    obsItemTran.DataSource = openQuery("SELECT SUM(SignedAmt) AS SalesAmt,SUM(TaxAmt) AS VAT FROM ItemLedger WHERE 1=0")
                    obsAdjustedBillRef.DataSource = openQuery("SELECT '' AS REFERANCE FROM AdjustedReturn WHERE 1=0")
                End If
            Else
                obsItemTran.DataSource = openQuery("SELECT SUM(SignedAmt) AS SalesAmt,SUM(TaxAmt) AS VAT FROM ItemLedger WHERE 1=0")
                obsAdjustedBillRef.DataSource = openQuery("SELECT '' AS REFERANCE FROM AdjustedReturn WHERE 1=0")
            End If
        Else
            obs1.DataSource = openQuery("SELECT * FROM journalDetails WHERE 1 = 0")
            DataGridView1.DataSource = openQuery("select nm AS 'Item',batch AS 'Batch',qty AS qty,freeqty AS free,totqty AS 'Tot Qty',UnitSymbol,mrpall AS MRP,billRate AS 'Rate',taxPercent AS 'Tax%',idiscPercent,TradeDiscPercent,netAmt AS 'Net Amount' from ItemLedger WHERE 1 = 0", eConnString.BussinessOrData)
            obsTotal.DataSource = openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE 1 = 0 ")

            obsAdjustedBillRef.DataSource = openQuery("SELECT '' AS REFERANCE FROM AdjustedReturn WHERE 1=0")
        End If

    End Sub
End Class
End Namespace
