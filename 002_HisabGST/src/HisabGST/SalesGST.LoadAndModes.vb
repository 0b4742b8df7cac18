' Runs the GST sales voucher form. Load configures the record navigator, the lookup combos and the
' item grid, and binds controls to three sources: obs for journal header rows, obs1 for the
' journal detail row and obsTotal for tax totals. The oAEM1 mode manager drives everything after
' that. Its handlers set which controls are enabled in each mode, prepare a new or edited voucher,
' guard deletes and validate before saving. The field oldRoute is written in AfterModeChange and
' read in OnAddEdit, so a new voucher can reuse the previous route.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.SystemData
Imports HisabSys.BusinessData
Imports HisabGST.HisabError

Namespace HisabGST
Partial Public Class SalesGST
    Inherits HisabSys.oFormBase

    Public Property myjournalguid() As String = ""


    ''' <summary>
    ''' Sets DecimalLength on the five amount boxes to oOPTION1.DecimalAmt, so all of them use the
    ''' configured amount precision.
    ''' </summary>
    Private Sub SalesGST_DE() Handles Me.DE
        txtDrAmt.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
        txtAddAmt.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
        txtLessAmt.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
        txtRoundOffAmt.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
        txtGrossSales.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
    End Sub

    Private Sub SalesGST_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Escape activates btnExit through the form's CancelButton. CancelByEsc below also
            ' lets the mode manager react to Escape.
            Me.CancelButton = btnExit

            With oAEM1
                .setTagInvert(btnFind)
                .setTagInvert(btnPrint)
                .setTagInvert(btnOpenDetails)
                .setTagInvert(btnLedger)
                .setTagInvert(btnCashbook)
                .setTagInvert(btnCustomer)
                .setTagInvert(btnCrNote)
                .setTagInvert(btnPrintCrNote)
                .setTagInvert(btnCrSlip)

                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
            End With
            '*** Recordset Navigator
            With RecNavigator1
                .SetConnString()
                ' The filter keeps only journal rows with dr_side 0 whose entry screen and entry
                ' type are both Sales, so the navigator pages through sales vouchers only.
                .TableParent.Filter = "dr_side=0 AND entryScreen='Sales' " & " AND EntryType='Sales'"
                ' Attaches the navigator to obs over the journal table, keyed by hID, which makes
                ' obs the header source for the bindings below.
                .SetPARENT(obs, "journal", "hID")
            End With
            '************** Bindings

            With cboCrAc
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' With SundryListType on, the credit account list covers five primary groups
                ' instead of three. Both lists leave out inactive accounts and rows with is_ledger
                ' of 2 or more.
                If oOPTION1.SundryListType = True Then
                    .DataSource = oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=36 OR PrimaryLavelID=38 OR PrimaryLavelID=27 OR PrimaryLavelID=22) ORDER BY nm")
                Else
                    .DataSource = oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=38 OR PrimaryLavelID=27) ORDER BY nm")
                End If
                ' No account is preselected. BeforeSave treats index -1 as a blank credit account
                ' and blocks the save.
                .SelectedIndex = -1
            End With

            With cboRoute
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=2 ORDER BY nm", eConnString.BussinessOrData)
                .SelectedIndex = -1
            End With
            With cboCostCentre
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = oSQL.openQuery("select nm, hID, PrimaryLavelID from CostCentre ORDER BY nm", eConnString.BussinessOrData)
                .SelectedIndex = -1
            End With

            With DataGridView1
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = True
                .RowHeades.HeadersWidth = 45
            End With
            With DataGridView1.ColDisplay
                ' The twelve captions and twelve widths match the twelve columns of the grid query
                ' in OnAddEdit. The formats below address those columns by position, so reordering
                ' either list shifts the formats.
                .CaptionList = "Item, Batch, Qty, Free,Tot Qty,Unit,MRP, Rate, Tax%,I. Dis%,T. Dis%,Amount"
                .WidthList = "200,90,60,50,65,50,70,70,60,65,65,80"
            End With
            '*********************************
            DataGridView1.Font = New Font(DataGridView1.Font.FontFamily, 11)
            DataGridView1.ColHeades.HeadersHeight = 30
            '***********************
            DataGridView1.Columns(2).DefaultCellStyle.Format = "n1"
            DataGridView1.Columns(3).DefaultCellStyle.Format = "n1"
            DataGridView1.Columns(4).DefaultCellStyle.Format = "n1"
            DataGridView1.Columns(5).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(6).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(7).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(8).DefaultCellStyle.Format = "n3"
            DataGridView1.Columns(9).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(10).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(11).DefaultCellStyle.Format = "n2"



            ' The WHERE 1=0 condition returns no rows but keeps the journalDetails schema, which
            ' the obs1 bindings need for their field names.
            obs1.DataSource = oSQL.openQuery("SELECT * FROM journalDetails WHERE 1=0")
            obsGSTinfo.DataSource = oSQL.openQuery("select * from GSTinfo")
            dtJournalDt.SetBind(obs, "journal_dt")
            txtVouNum.SetBind(obs, "voucher_id")
            txtDrAmt.SetBind(obs, "dr_amt")

            ' Binding SelectedValue writes the chosen account's hID into CrAccID, not its display
            ' name.
            cboCrAc.SetBind(obs, "CrAccID", "SelectedValue")
            txtNarration.SetBindTrim(obs, "journal_remarks")
            txtName.SetBindTrim(obs1, "T1")
            txtAddress.SetBindTrim(obs1, "T11")
            cboRoute.SetBind(obs1, "ID1", "SelectedValue")
            cboCostCentre.SetBind(obs1, "ID3", "SelectedValue")
            txtAddDescription.SetBindTrim(obs1, "AddDescription")
            txtAddAmt.SetBind(obs1, "AddAmt")
            txtLessDescription.SetBindTrim(obs1, "LessDescription")
            txtLessAmt.SetBind(obs1, "LessAmt")
            txtRoundOffAmt.SetBind(obs1, "RoundOffAmt")
            txtGrossSales.SetBind(obs1, "GrossAmt")
            txtAdjustment.SetBindTrim(obs1, "AdjDescription")
            txtAdjAmt.SetBind(obs1, "AdjAmt")

            ' The cess and tax totals bind to obsTotal rather than to the journal rows, so these
            ' boxes only show what that source holds.
            txtCess.SetBind(obsTotal, "TotCess")
            txtAddlCess.SetBind(obsTotal, "TotAddlCess")
            txtVAT.SetBind(obsTotal, "TotTax")
            txttcs.SetBind(obs1, "TCSamount")


            ' The navigator refreshes only after every binding is in place, so the first record
            ' fills all the bound controls.
            RecNavigator1.DeRefresh()
            ' Stays disabled until AfterModeChange enters edit mode.
            btnAdj.Enabled = False
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        Try
            ' The tax and adjustment boxes are disabled in every mode, so users cannot type into
            ' them.
            txtVAT.Enabled = False

            txtAdjAmt.Enabled = False
            txtAdjustment.Enabled = False

            If oAEM1.addmode = True Then
                ' Remembers the current detail route (id1) for OnAddEdit. With no detail row it
                ' stores 0, and OnAddEdit then falls back to the default route.
                If obs1.Count > 0 Then oldRoute = obs1.Current("id1") Else oldRoute = 0
                ' Round-off can be typed only when sal_round is off. When sal_round is on, the box
                ' stays disabled.
                If oOPTION1.sal_round = False Then txtRoundOffAmt.Enabled = True Else txtRoundOffAmt.Enabled = False
                btnAdj.Enabled = False
                btnDeAdjust.Enabled = False

            ElseIf oAEM1.editmode = True Then
                If oOPTION1.sal_round = False Then txtRoundOffAmt.Enabled = True Else txtRoundOffAmt.Enabled = False
                btnAdj.Enabled = True
                ' Needs both the AdjustSalesReturn role and a nonzero adjustment. For example, an
                ' authorised user whose AdjAmt is 0 still gets a disabled button.
                btnDeAdjust.Enabled = IIf(LocalUsrRole.AdjustSalesReturn = True And Not txtAdjAmt.Value = 0, True, False)
            Else
                btnAdj.Enabled = False
                btnDeAdjust.Enabled = False

            End If
            ' Re-applied on every mode change, so the cost centre controls follow the current
            ' option setting.
            If oOPTION1.CostCentre = True Then
                lblCostCentre.Visible = True
                cboCostCentre.Visible = True
            Else
                lblCostCentre.Visible = False
                cboCostCentre.Visible = False
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeDel(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        ' The permission check runs before any database work and cancels the delete outright.
        If LocalUsrRole.DeleteSales = False Then
            MessageBox.Show("You are not authorised to delete sales")
            e.Cancel = True
            Return
        End If
        Try
            If obs.Count > 0 Then
                ' Counts ItemTran rows that carry this voucher's journalGUID, with the value
                ' quoted through ToSave. Any count above 0 cancels the delete.
                Dim lsTranID As Integer = oSQL.Run.GetValue("SELECT COUNT(journalGUID) FROM ItemTran WHERE journalGUID = " & HisabSys.oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), eConnString.BussinessOrData)
                If lsTranID > 0 Then
                    HisabSys.oLIB.Msg.Show("Transaction present purchase delete not possible", Me.Text, HisabSys.oLIB.Msg.eMsgBtns.Ok, HisabSys.oLIB.Msg.eMsgIcon.StopIcon)
                    e.Cancel = True
                End If
            Else
                ' With no current record there is nothing to delete, so the request is cancelled.
                MessageBox.Show("No record")
                e.Cancel = True
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub oAEM1_OnAddEdit(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.addmode = True Then
                ' A new voucher starts with no linked credit note GUID, and its voucher number is
                ' not editable.
                lsCrNoteGUID = ""
                txtVouNum.Enabled = False
                lblLedger.Text = ""
                ' Loads an empty grid with the same twelve columns used for formatting at load
                ' time.
                DataGridView1.DataSource = oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',qty AS qty,freeqty AS free,totqty AS 'Tot Qty',UnitSymbol," & _
                                                          "mrpall AS MRP,billRate AS 'Rate',taxPercent AS 'Tax%',idiscPercent,TradeDiscPercent,netAmt AS 'Net Amount' " & _
                                                          "from ItemLedgerForSalePurchaseGrid WHERE 1 = 0", eConnString.BussinessOrData)
                ' Clamps the default date into the company period. A default date after ClosingDt
                ' becomes ClosingDt, one before OpeningDt becomes OpeningDt, and a date inside the
                ' period is kept.
                If SystemData.Master.Default_dt >= BusinessData.Options.Company.OpeningDt And SystemData.Master.Default_dt <= BusinessData.Options.Company.ClosingDt Then
                    dtJournalDt.Value = SystemData.Master.Default_dt
                ElseIf SystemData.Master.Default_dt < BusinessData.Options.Company.OpeningDt Then
                    dtJournalDt.Value = BusinessData.Options.Company.OpeningDt
                ElseIf SystemData.Master.Default_dt > BusinessData.Options.Company.ClosingDt Then
                    dtJournalDt.Value = BusinessData.Options.Company.ClosingDt
                End If

                cboCrAc.SelectedIndex = -1
                ' Uses route 77 unless customers are listed by route. In that case a positive
                ' oldRoute is reused and 0 falls back to 77.
                If oOPTION1.ShowCustomerListByRoute = False Then
                    cboRoute.SelectedValue = 77
                Else
                    If oldRoute > 0 Then
                        cboRoute.SelectedValue = oldRoute
                    Else
                        cboRoute.SelectedValue = 77
                    End If
                End If
            End If
            ' Editing an existing voucher locks date, route and account but makes the voucher
            ' number editable.
            If oAEM1.editmode And Not oAEM1.addmode Then
                dtJournalDt.Enabled = False
                cboRoute.Enabled = False
                cboCrAc.Enabled = False
                txtVouNum.Enabled = True
            End If
            ' Amount and gross totals, cess and TCS stay disabled in both add and edit.
            txtDrAmt.Enabled = False
            txtGrossSales.Enabled = False
            txtCess.Enabled = False
            txttcs.Enabled = False

            ' The route combo stays enabled only when customers are listed by route.
            If oOPTION1.ShowCustomerListByRoute = True Then
            Else
                cboRoute.Enabled = False
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Here lbCancel True means the entry is valid, and e.Cancel is set to its negation. The date
    ''' is checked first, so with an out-of-period date the account check never runs.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim lbCancel As Boolean = False
            If dtJournalDt.Value < BusinessData.Options.Company.OpeningDt Or dtJournalDt.Value > BusinessData.Options.Company.ClosingDt Then
                HisabSys.oLIB.Msg.Show("Date beyond date", Me.Text, HisabSys.oLIB.Msg.eMsgBtns.Ok, HisabSys.oLIB.Msg.eMsgIcon.StopIcon)
                lbCancel = False
                dtJournalDt.Focus()
            Else
                If cboCrAc.SelectedIndex = -1 Then
                    HisabSys.oLIB.Msg.Show("Cr A/C Blank", Me.Text, HisabSys.oLIB.Msg.eMsgBtns.Ok, HisabSys.oLIB.Msg.eMsgIcon.StopIcon)
                    lbCancel = False
                    cboCrAc.Focus()
                Else
                    lbCancel = True
                End If
            End If
            ' RoundOff runs whether or not validation passed, before the cancel flag is set.
            RoundOff()
            ' For example, a blank credit account leaves lbCancel False, so e.Cancel becomes True
            ' and the save stops.
            e.Cancel = Not lbCancel
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
