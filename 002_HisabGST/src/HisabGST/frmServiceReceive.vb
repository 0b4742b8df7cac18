' Manages service-inward vouchers: journal rows with dr_side=1 whose entryScreen and EntryType are
' 'ServiceInward', credited to a vendor account chosen in cboCrAc. RecNavigator1 moves through
' those journal rows through the obs binding source. Each move reloads the journalDetails row into
' obs1, the ServiceLedger lines into DataGridView1 and the summed totals into obsTotal, all keyed
' by the current row's journalGUID. The oAEM1 events drive add, edit, save and delete, with new
' vouchers written by usp_AddPurchaseSale and changes by usp_EditPurchaseSale. Service lines are
' entered in frmServiceTran from btnOpenDetails, after which the totals are recomputed and the
' voucher is saved again, so a voucher must exist before its lines can be added.
Imports HisabSys
Imports HisabSys.BusinessData
Imports HisabSys.DataMaster
Imports HisabSys.ZENVAREX
Imports HisabSys.SystemData
Imports HisabGST.HisabError

Namespace HisabGST
Public Class frmServiceReceive

    ''' <summary>
    ''' obs holds the journal header rows the navigator is bound to. obs1 holds the journalDetails
    ''' row for the current journal, which carries the add and less amounts, round-off, gross and
    ''' cost centre. obsTotal holds the tax and cess totals. obs1 and obsTotal are replaced after
    ''' each navigation, so their bound controls follow obs.Current.
    ''' </summary>
    Dim obs, obs1, obsTotal As New BindingSource
    Dim oACC1 As New oAccounts
    ''' <summary>
    ''' Journal hID remembered across the frmServiceTran dialog and the save in
    ''' btnOpenDetails_Click, so the navigator can be sent back to the same voucher afterwards.
    ''' </summary>
    Dim lnJournal_hID As Integer = 0

    ''' <summary>
    ''' Sets up oAEM1's buttons, fills the two combo lists, binds the edit controls to the three
    ''' binding sources and then refreshes the navigator. The combos get their DataSource before
    ''' SetBind attaches their SelectedValue.
    ''' </summary>
    Private Sub frmServiceReceive_DE() Handles Me.DE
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
            With cboCrAc
                ' With SundryListType on, accounts at PrimaryLavelID 35 are offered as well as
                ' those at 36, 27 and 22. Only ledgers with is_ledger below 2 that are not
                ' inactive appear, sorted by name. lblVendor_DoubleClick repeats this same pair of
                ' queries, so a change here belongs there too.
                If oOption1.SundryListType = True Then
                    .DataSource = oSQL.openQuery("select nm,hID from accList " _
                                         & "WHERE is_ledger<2 AND is_inactive = 'False' AND " _
                                         & "(PrimaryLavelID=35 OR PrimaryLavelID=36 OR PrimaryLavelID=27 OR PrimaryLavelID=22) ORDER BY nm", -100)
                Else
                    .DataSource = oSQL.openQuery("select nm,hID from accList " _
                                         & "WHERE is_ledger<2 AND is_inactive = 'False' AND " _
                                         & "(PrimaryLavelID=36 OR PrimaryLavelID=27 OR PrimaryLavelID=22) ORDER BY nm", -100)
                End If
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' Starts with no vendor selected rather than the first name in the list.
                .SelectedIndex = -1
            End With
            With cboCostCentre
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' Cost centres are read through the BussinessOrData connection, unlike the account
                ' list above; PrimaryLavelID is fetched but the combo uses only nm and hID.
                .DataSource = oSQL.openQuery("select nm, hID, PrimaryLavelID from CostCentre ORDER BY nm", eConnString.BussinessOrData, -100)
                .SelectedIndex = -1
            End With

            ' Header fields bind to obs, the journal row chosen by the navigator. The vendor combo
            ' binds through SelectedValue to CrAccID, so navigating selects the matching accList
            ' hID.
            dtJournalDt.SetBind(obs, "journal_dt", False)
            txtVouNum.SetBind(obs, "voucher_id", False)
            txtDrAmt.SetBind(obs, "dr_amt", False)
            cboCrAc.SetBind(obs, "CrAccID", "SelectedValue", False)
            txtNarration.SetBind(obs, "journal_remarks", False)

            ' These bind to obs1, which holds only the journalDetails row for the current journal,
            ' so they show blanks when that query returns no row.
            txtAddDescription.SetBind(obs1, "AddDescription", False)
            txtAddAmt.SetBind(obs1, "AddAmt", False)
            txtLessDescription.SetBind(obs1, "LessDescription", False)
            txtLessAmt.SetBind(obs1, "LessAmt", False)
            txtRoundOffAmt.SetBind(obs1, "RoundOffAmt", False)
            txtGrossPurchase.SetBind(obs1, "GrossAmt", False)

            ' Cess and tax bind to obsTotal, the per-journal totals; btnOpenDetails_Click reloads
            ' obsTotal after line entry so these fields refresh without navigating.
            txtCess.SetBind(obsTotal, "TotCess", False)
            txtVAT.SetBind(obsTotal, "TotTax", False)
            ' Cost centre is stored in the journalDetails column ID3, the same value both save
            ' paths send as @ID3.
            cboCostCentre.SetBind(obs1, "ID3", "SelectedValue", False)

            ' The navigator is refreshed last, once every control is bound.
            RecNavigator1.DeRefresh()

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmServiceReceive_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The wait form opened here is closed in frmServiceReceive_Shown.
            SplashScreenManager1.ShowWaitForm()

            With RecNavigator1
                .SetConnString()
                ' Limits the navigator to service-inward journals. Both save procedures are given
                ' dr_side=1 and 'ServiceInward' for entryScreen and EntryType, so saved vouchers
                ' match this filter. btnFind's lists use the same dr_side and EntryType terms.
                .TableParent.Filter = "dr_side=1 AND entryScreen='ServiceInward' AND EntryType='ServiceInward'"
                ' Binds obs to the journal table with hID as key; the GotoID calls elsewhere in
                ' the form use this same hID.
                .SetPARENT(obs, "journal", "hID")
            End With

            With DataGridView1
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True               : ' Due to linked records getting empty in edit purchase routine
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = True
                .RowHeades.HeadersWidth = 40
            End With

            With DataGridView1.ColDisplay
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

            ' Columns 2 to 5 are Quantity, Rate, Tax and Net Amount in the grid queries, shown
            ' with two decimals and group separators; a change to the grid's columns must keep
            ' these indexes in step.
            DataGridView1.Columns(2).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(3).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(4).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(5).DefaultCellStyle.Format = "n2"

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs after each navigator move. With a current journal it loads the three dependent sources
    ''' for that journalGUID. Otherwise it loads empty results, so bound controls clear instead of
    ''' showing the previous voucher.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then
                ' journalGUID is put into the SQL text through oLIB.Strings.ToSave; the same key
                ' selects the grid's ServiceLedger rows and the ItemTranGroupByJournalGUID totals
                ' below.
                obs1.DataSource() = oSQL.openQuery("SELECT * FROM journalDetails WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), -100)
                Me.DataGridView1.DataSource = oSQL.openQuery("select nm AS 'Item',batch AS 'Remarks',qty AS 'Quantity',billrate AS 'Rate',taxAmt AS 'Tax',netAmt AS 'Net Amount' from ServiceLedger WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), eConnString.BussinessOrData, -100)
                obsTotal.DataSource() = oSQL.openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), -100)

            Else
                ' WHERE 1 = 0 returns no rows but the same columns, so the bindings set in the DE
                ' handler still find their fields.
                obs1.DataSource() = oSQL.openQuery("SELECT * FROM journalDetails WHERE 1 = 0", -100)
                Me.DataGridView1.DataSource = oSQL.openQuery("select nm AS 'Item',batch AS 'Remarks',qty AS 'Quantity',billrate AS 'Rate',taxAmt AS 'Tax',netAmt AS 'Net Amount' from ServiceLedger WHERE 1 = 0", eConnString.BussinessOrData, -100)
                obsTotal.DataSource() = oSQL.openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE 1 = 0 ", -100)

            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs before deletion. A journal that still has ItemTran rows under its journalGUID is
    ''' refused, and a delete with no current record is refused too; both cases set e.Cancel.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        Try
            If obs.Count > 0 Then
                ' Counts lines on the business-data connection. For example, a voucher with three
                ' service lines gives 3, and the delete is blocked until those lines are gone.
                Dim I1 As Integer = oSQL.Run.GetValue("SELECT COUNT(journalGUID) FROM ItemTran WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), eConnString.BussinessOrData)
                If I1 > 0 Then
                    oLIB.Msg.Show("Transaction present ServiceInward delete not possible", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                    e.Cancel = True
                End If
            Else
                MessageBox.Show("No record")
                e.Cancel = True
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' On add, clears the grid, picks a starting date and clears the vendor. The disabling below
    ''' happens in both add and edit.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.addmode Then
                Me.DataGridView1.DataSource = oSQL.openQuery("select nm AS 'Item',batch AS 'Remarks',qty AS 'Quantity',billrate AS 'Rate',taxAmt AS 'Tax',netAmt AS 'Net Amount' from ServiceLedger WHERE 1 = 0", eConnString.BussinessOrData, -100)
                ' Clamps the default date into the company year: a default before OpeningDt
                ' becomes OpeningDt, one after ClosingDt becomes ClosingDt, and one in between is
                ' kept, so a new voucher starts inside the range BeforeSave enforces.
                If SystemData.Master.Default_dt >= BusinessData.Options.Company.OpeningDt And SystemData.Master.Default_dt <= BusinessData.Options.Company.ClosingDt Then
                    dtJournalDt.Value = SystemData.Master.Default_dt
                ElseIf SystemData.Master.Default_dt < BusinessData.Options.Company.OpeningDt Then
                    dtJournalDt.Value = BusinessData.Options.Company.OpeningDt
                ElseIf SystemData.Master.Default_dt > BusinessData.Options.Company.ClosingDt Then
                    dtJournalDt.Value = BusinessData.Options.Company.ClosingDt
                End If

                cboCrAc.SelectedIndex = -1
            End If
            ' These four amounts are computed from the service lines and the add and less amounts,
            ' so only btnOpenDetails_Click and txtAddAmt_Validated change them.
            Me.txtDrAmt.Enabled = False
            Me.txtVAT.Enabled = False
            Me.txtRoundOffAmt.Enabled = False
            Me.txtGrossPurchase.Enabled = False
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Refuses to save a voucher dated outside the company's opening-to-closing range and puts
    ''' focus back on the date; when the date is in range e.Cancel is cleared.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim lb1 As Boolean = False
            If dtJournalDt.Value < BusinessData.Options.Company.OpeningDt Or dtJournalDt.Value > BusinessData.Options.Company.ClosingDt Then
                oLIB.Msg.Show("Date beyond date", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                lb1 = False
                dtJournalDt.Focus()
            Else
                lb1 = True
            End If
            e.Cancel = Not lb1
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a new voucher through usp_AddPurchaseSale. Only header values and the add, less,
    ''' round-off, tax and cess amounts are sent. The service lines are added afterwards through
    ''' btnOpenDetails, which works only on a saved journal row.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            Dim g1 As Boolean
            Dim Params As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)

            ' The date is passed as its long date string text rather than as a Date value.
            Dim parJournalDt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, Me.dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim parVouID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.VarChar, Me.txtVouNum.Text.ToString.Trim(), ParameterDirection.Input)
            Dim parEntryScreen As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@EntryType", SqlDbType.NVarChar, "ServiceInward", ParameterDirection.Input)

            Dim parJournalRemarks As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, Me.txtNarration.Text.ToString(), ParameterDirection.Input)
            ' The debit account is the constant 48 both here and in EditPurchase; only the credit
            ' account comes from the vendor combo.
            Dim parDrAccID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 48, ParameterDirection.Input)
            Dim parCrAccID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, Me.cboCrAc.SelectedValue, ParameterDirection.Input)
            Dim parAmount As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, Me.txtDrAmt.Text, ParameterDirection.Input)

            ' dr_side=1 with entryScreen 'ServiceInward' is what RecNavigator1's filter in Load
            ' selects on; a voucher saved with other values would not appear in this form.
            Dim parDrSide As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            Dim parEntryScreen1 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "ServiceInward", ParameterDirection.Input)
            Dim parIsPrintedEtc As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@isprinted", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim parAddDescription As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.Char, txtAddDescription.Text.ToString.Trim(), ParameterDirection.Input)
            Dim parLessDescription As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.Char, txtLessDescription.Text.ToString.Trim(), ParameterDirection.Input)

            Dim parCreatedUser As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by.ToString(), ParameterDirection.Input)
            Dim parAddAmount As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, txtAddAmt.Value.ToString(), ParameterDirection.Input)
            Dim parLessAmount As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, txtLessAmt.Value.ToString(), ParameterDirection.Input)
            Dim parRoundOffAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, txtRoundOffAmt.Value.ToString(), ParameterDirection.Input)
            Dim partax_amt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, txtVAT.Value.ToString(), ParameterDirection.Input)

            ' From here to @ID2 the parameters carry fixed empty strings, zeros, a false bit or
            ' Nothing; this form has no inputs for them.
            Dim ID1 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ID1", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim T1 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim T11 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T11", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim Memo As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim AdjDescription As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AdjDescription", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim AdjAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AdjAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim AdjReferance As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AdjReferance", SqlDbType.VarChar, "", ParameterDirection.Input)

            Dim CessAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCess.Value.ToString(), ParameterDirection.Input)
            Dim T2 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T2", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim T3 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T3", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim D2 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@D2", SqlDbType.NVarChar, Nothing, ParameterDirection.Input)
            Dim N2 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@N2", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim ID2 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ID2", SqlDbType.Int, 0, ParameterDirection.Input)

            ' @ID3 takes the cost centre only when one with hID 1 or above is selected. A
            ' selection of 7 sends 7, while no selection or a value below 1 sends 0.
            Dim ID3 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)
            If cboCostCentre.SelectedValue IsNot Nothing Then
                If cboCostCentre.SelectedValue < 1 Then
                    ID3 = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)
                Else
                    ID3 = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, cboCostCentre.SelectedValue, ParameterDirection.Input)
                End If
            End If

            Params.Add(parJournalDt)
            Params.Add(parVouID)
            Params.Add(parEntryScreen)
            Params.Add(parJournalRemarks)
            Params.Add(parDrAccID)
            Params.Add(parCrAccID)
            Params.Add(parAmount)
            Params.Add(parDrSide)
            Params.Add(parEntryScreen1)
            Params.Add(parIsPrintedEtc)
            Params.Add(parAddDescription)
            Params.Add(parLessDescription)
            Params.Add(parCreatedUser)

            Params.Add(parAddAmount)
            Params.Add(parLessAmount)
            Params.Add(parRoundOffAmt)

            Params.Add(partax_amt)
            Params.Add(ID1)
            Params.Add(T1)
            Params.Add(T11)
            Params.Add(Memo)
            Params.Add(AdjDescription)
            Params.Add(AdjAmt)
            Params.Add(AdjReferance)
            Params.Add(CessAmt)
            Params.Add(T2)
            Params.Add(T3)
            Params.Add(D2)
            Params.Add(N2)
            Params.Add(ID2)
            Params.Add(ID3)

            ' Runs usp_AddPurchaseSale on the business-data connection with every parameter
            ' collected above.
            oSQL.Paramertic.RunStored("usp_AddPurchaseSale", eConnString.BussinessOrData, Params, -100)

            ' After the call, entry 0 of Params is read as a SqlBoolean. When it is False, the
            ' text value of entry 2 is shown as the message, and a True status shows nothing.
            g1 = CType(Params(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False
            If g1 = True Then
                MessageBox.Show(Params(2).Value.ToString)
            Else


            End If
            ' Focus moves to btnOpenDetails, the button that opens line entry for the voucher just
            ' saved.
            Me.btnOpenDetails.Select()

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Edits reuse EditPurchase, the same routine btnOpenDetails_Click calls after line entry to
    ''' store the recomputed totals.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Call EditPurchase()
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Deletes the current voucher after a Yes/No prompt; the ItemTran and empty-record checks are
    ''' in oAEM1_BeforeDel.
    ''' </summary>
    Private Sub oAEM1_OnDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim stitle As String = "Want to delete this transsaction"
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            ' lb is True only when Show returns 1 for the Yes/No prompt; any other result leaves
            ' the record in place.
            Dim lb As Boolean = (oLIB.Msg.Show(stitle + "?", 2, oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question) = 1)
            If lb = True Then
                Dim Params As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
                Dim usedBy As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString(), ParameterDirection.Input)
                ' The journal is identified only by its journalGUID, and the deleting user is
                ' passed as @edit_user.
                Dim parGUID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, obs.Current("journalGUID").ToString(), ParameterDirection.Input)

                Params.Add(usedBy)
                Params.Add(parGUID)

                oSQL.Paramertic.RunStored("usp_DeleteJournal", eConnString.BussinessOrData, Params, -100)

                ' Same status convention as the save paths: a False SqlBoolean in entry 0 shows
                ' the text of entry 2.
                If CType(Params(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                    MessageBox.Show(Params(2).Value.ToString)
                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Try
            If obs.Count > 0 Then
                Dim param1 As New ArrayList
                Dim decGrossTotal1, decTotTax As Decimal
                decGrossTotal1 = Me.txtGrossPurchase.Value
                If decGrossTotal1.ToString.Length > 0 Then
                    decTotTax = 0
                    decTotTax = Me.txtVAT.Value
                    param1.Add(oLIB.N2W(decGrossTotal1).ToString)
                    param1.Add(decTotTax)
                    Dim rpt As New sCrystalAttribs
                    rpt.SetDefault()
                    rpt.WinTitle = "Service receive"
                    rpt.DisplayGroupTree = False
                    rpt.ShowGroupTreeButton = False
                Else
                    MessageBox.Show("No record")
                End If

            Else
                MessageBox.Show("No record")
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the vendor master, preloaded with the current vendor when one is chosen. It then
    ''' reloads the vendor list and restores the earlier selection, so changes made in frmVendor
    ''' show at once.
    ''' </summary>
    Private Sub lblVendor_DoubleClick(sender As Object, e As EventArgs) Handles lblVendor.DoubleClick
        Dim lnLastSelectedId As Integer = 0
        ' SelectedValue is compared as a number, and 0 stands for no earlier selection.
        If cboCrAc.SelectedValue > 0 Then
            lnLastSelectedId = cboCrAc.SelectedValue
        Else
            lnLastSelectedId = 0
        End If

        Try
            ' The form is dimmed to 10% opacity while the modal dialog is open and restored to
            ' full afterwards.
            Me.Opacity = 0.1
            Dim ofrm As New frmVendor
            If cboCrAc.SelectedValue > 0 Then
                ofrm.myAccID = cboCrAc.SelectedValue
            End If
            ofrm.ShowDialog()
            ofrm.Dispose()
            ofrm = Nothing
            With cboCrAc
                If oOption1.SundryListType = True Then
                    .DataSource = oSQL.openQuery("select nm,hID from accList " _
                                         & "WHERE is_ledger<2 AND is_inactive = 'False' AND " _
                                         & "(PrimaryLavelID=35 OR PrimaryLavelID=36 OR PrimaryLavelID=27 OR PrimaryLavelID=22) ORDER BY nm", -100)
                Else
                    .DataSource = oSQL.openQuery("select nm,hID from accList " _
                                         & "WHERE is_ledger<2 AND is_inactive = 'False' AND " _
                                         & "(PrimaryLavelID=36 OR PrimaryLavelID=27 OR PrimaryLavelID=22) ORDER BY nm", -100)
                End If
                ' Restores the selection by hID rather than by index, since the reloaded list is
                ' ordered by name and positions can shift after a vendor is added or renamed.
                If lnLastSelectedId = 0 Then
                    .SelectedIndex = -1
                Else
                    .SelectedValue = lnLastSelectedId
                End If

            End With
            Me.Opacity = 1
            Me.Activate()
            Me.Refresh()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Opens line entry in frmServiceTran for the current voucher. Afterwards it recomputes the
    ''' voucher amounts from the saved lines, saves them through EditPurchase and returns the
    ''' navigator to the same voucher. It does nothing without a current row or when that row's
    ''' CrAccID is not above 0, so a voucher must be saved with a vendor first.
    ''' </summary>
    Private Sub btnOpenDetails_Click(sender As Object, e As EventArgs) Handles btnOpenDetails.Click
        If obs.Count > 0 Then
            If obs.Current("CrAccID") <= 0 Then Exit Sub
        Else
            Exit Sub
        End If
        Try
            If obs.Count > 0 Then
                ' Kept in the field because the GotoID at the end needs the journal that was
                ' current when the dialog opened.
                lnJournal_hID = obs.Current("hID")
                Me.Opacity = 0.1
                Dim ofrm As New frmServiceTran
                ofrm.myHguid = obs.Current("journalGUID").ToString
                ofrm.myJournalID = obs.Current("hID")
                ofrm.myCustomerID = obs.Current("CrAccID")
                ' myDrSide 1 matches the dr_side this form saves and filters on.
                ofrm.myDrSide = 1

                ofrm.ShowDialog()
                ofrm.Dispose()
                Me.Opacity = 1
                ' Totals are re-read after the dialog closes, so the amounts below reflect lines
                ' added, changed or removed there.
                obsTotal.DataSource() = oSQL.openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), -100)
                Dim decGross As Decimal
                Dim decGrossTot, decRoundOff As Decimal

                If obsTotal.Count > 0 Then
                    decGross = 0
                    decRoundOff = 0
                    ' A DBNull total is taken as 0.
                    txtDrAmt.Text = IIf(IsDBNull(obsTotal.Current("TotGross")), 0, obsTotal.Current("TotGross"))
                    txtVAT.Text = IIf(IsDBNull(obsTotal.Current("TotTax")), 0, obsTotal.Current("TotTax"))
                    txtCess.Text = IIf(IsDBNull(obsTotal.Current("TotCess")), 0, obsTotal.Current("TotCess"))
                    ' Round-off brings the voucher to a whole amount. With dr 1000.00, tax 180.00,
                    ' cess 0, add 5.30 and less -2.00, the sum is 1183.30 and Math.Round gives
                    ' 1183. Round-off is then -0.30 and the gross is 1183.00.
                    decGross = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value
                    decGrossTot = Math.Round(decGross)
                    txtRoundOffAmt.Text = decGrossTot - decGross
                    txtGrossPurchase.Text = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value
                Else
                    txtDrAmt.Text = 0
                    txtVAT.Text = 0
                    txtCess.Text = 0
                    txtRoundOffAmt.Text = 0.0
                    txtGrossPurchase.Text = txtDrAmt.Value + txtVAT.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value
                End If

                Try
                    ' Saves the recomputed amounts together with the header still on screen, so
                    ' the stored voucher matches its lines even if the user never presses Save.
                    Call EditPurchase()
                Catch ex As Exception
                    MessageBox.Show("Problem in EDIT. Please Open details and close again.")
                End Try

                With RecNavigator1
                    ' Moves the navigator back to the voucher held in lnJournal_hID.
                    .GotoID(lnJournal_hID)
                End With
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Recomputes round-off and gross whenever the add, less or round-off amount is left. It uses
    ''' the same formula as btnOpenDetails_Click, so both paths give the same figures. A round-off
    ''' typed by hand is replaced by the computed one.
    ''' </summary>
    Private Sub txtAddAmt_Validated(sender As Object, e As EventArgs) Handles txtAddAmt.Validated, txtLessAmt.Validated, txtRoundOffAmt.Validated
        Try
            ' Less is kept as a negative number: typing 25 becomes -25, so it is simply added in
            ' the sums below.
            If txtLessAmt.Value > 0 Then txtLessAmt.Text = -1 * txtLessAmt.Value
            Dim decGross, decGrossTot As Decimal
            decGross = 0 : decGrossTot = 0
            decGross = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value
            ' Math.Round on a Decimal rounds halves to the even whole number. A sum of 1182.50
            ' gives 1182 and round-off -0.50, while 1183.50 gives 1184 and round-off 0.50.
            decGrossTot = Math.Round(decGross)
            txtRoundOffAmt.Text = decGrossTot - decGross
            txtGrossPurchase.Text = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Opens frmDocuments for the current journal, identifying it by table 'journal', field hID,
    ''' its hID and its journalGUID, then returns the navigator to that journal.
    ''' </summary>
    Private Sub cmdDocuments_Click(sender As Object, e As EventArgs) Handles cmdDocuments.Click
        Try
            If obs.Count > 0 Then
                ' This local hides the form field of the same name, so the hID saved by
                ' btnOpenDetails_Click is not changed here.
                Dim lnJournal_hID As Integer = obs.Current("hID")
                Me.Opacity = 0.1
                Dim ofrm As New frmDocuments
                ofrm.myRef_Table = "journal"
                ofrm.myRef_HID = obs.Current("hID")
                ofrm.myRef_GUID = obs.Current("journalGUID").ToString
                ofrm.myRef_Field = "hID"

                ofrm.ShowDialog()
                ofrm.Dispose()
                Me.Opacity = 1
                With RecNavigator1
                    .GotoID(lnJournal_hID)
                End With
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a list of service-inward vouchers from AccountsLedger and moves the navigator to the
    ''' one picked, using its hID; the WHERE terms match the navigator filter's dr_side and
    ''' EntryType.
    ''' </summary>
    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        Try
            ZENVAREX.Dialogs.ListBrow.WindowSize = New Size(500, 500)
            ZENVAREX.Dialogs.ListBrow.CaptionList = "Voucher,Date,Name,ID"
            ' The hID column has width 0, so it is returned but not seen.
            ZENVAREX.Dialogs.ListBrow.WidthList = "100,100,300,0"
            ZENVAREX.Dialogs.ListBrow.CloseSupportForFilteredBlank = True
            Dim IntID As Object = Dialogs.ListBrow.Show("SELECT voucher_id,journal_dt,CrAccNm,hID FROM AccountsLedger WHERE dr_side=1 AND EntryType='ServiceInward' ORDER BY journal_dt", _
                                                         "hID", "CrAccNm", "ServiceInward List", Nothing, 3)
            ' IntID is an Object from the dialog and is compared as a number; only a value above 0
            ' moves the navigator.
            If IntID > 0 Then
                With RecNavigator1
                    .GotoID(IntID)
                End With
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Right-click gives the same list but passes voucher_id where the left-click version passes
    ''' CrAccNm, with a wider window and a title naming the voucher number.
    ''' </summary>
    Private Sub btnFind_MouseDown(sender As Object, e As MouseEventArgs) Handles btnFind.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ZENVAREX.Dialogs.ListBrow.WindowSize = New Size(520, 500)
                ZENVAREX.Dialogs.ListBrow.CaptionList = "Voucher,Date,Name,ID"
                ZENVAREX.Dialogs.ListBrow.WidthList = "100,100,300,0"
                ZENVAREX.Dialogs.ListBrow.CloseSupportForFilteredBlank = True
                Dim IntID As Object = Dialogs.ListBrow.Show("SELECT voucher_id,journal_dt,CrAccNm,hID FROM AccountsLedger WHERE dr_side=1 AND EntryType='ServiceInward' ORDER BY journal_dt", _
                                                             "hID", "voucher_id", "ServiceInward List by Voucher No", Nothing, 3)
                If IntID > 0 Then
                    With RecNavigator1
                        .GotoID(IntID)
                    End With
                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub


#Region "Edit Purchase"
    ''' <summary>
    ''' Updates the current voucher through usp_EditPurchaseSale with the header and amount values
    ''' on screen, locating it by obs.Current's journalGUID. It serves both the Save of an edit and
    ''' the save after line entry in btnOpenDetails_Click, so it needs a current row in obs.
    ''' </summary>
    Private Sub EditPurchase()
        Try
            Dim g1 As Boolean
            Dim Params As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)

            Dim parJournalDt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.DateTime, Me.dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim parVouID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.VarChar, Me.txtVouNum.Text, ParameterDirection.Input)
            Dim parEntryScreen As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "ServiceInward", ParameterDirection.Input)
            Dim parJournalRemarks As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, Me.txtNarration.Text.ToString(), ParameterDirection.Input)
            Dim parDrAccID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 48, ParameterDirection.Input)
            Dim parCrAccID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, Me.cboCrAc.SelectedValue.ToString(), ParameterDirection.Input)
            Dim parAmount As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, Me.txtDrAmt.Text, ParameterDirection.Input)
            Dim parDrSide As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            Dim parEntryScreen1 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "ServiceInward", ParameterDirection.Input)
            Dim parAddDescription As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.Char, txtAddDescription.Text.ToString.Trim(), ParameterDirection.Input)
            Dim parLessDescription As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.Char, txtLessDescription.Text.ToString.Trim(), ParameterDirection.Input)
            Dim parCreatedUser As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString(), ParameterDirection.Input)
            Dim parAddAmount As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, txtAddAmt.Value.ToString(), ParameterDirection.Input)
            Dim parLessAmount As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, txtLessAmt.Value.ToString(), ParameterDirection.Input)
            Dim parRoundOffAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, txtRoundOffAmt.Value.ToString(), ParameterDirection.Input)

            Dim partax_amt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, Me.txtVAT.Text, ParameterDirection.Input)
            Dim ID1 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ID1", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim T1 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim T11 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T11", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim Memo As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim AdjDescription As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AdjDescription", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim AdjAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AdjAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim AdjReferance As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AdjReferance", SqlDbType.Char, "", ParameterDirection.Input)

            Dim CessAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCess.Value.ToString(), ParameterDirection.Input)
            ' journalGUID picks the row to update, so obs.Current must be the voucher shown on
            ' screen when this runs.
            Dim parGuid As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, obs.Current("journalGUID").ToString(), ParameterDirection.Input)
            Dim T2 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T2", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim T3 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T3", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim D2 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@D2", SqlDbType.NVarChar, Nothing, ParameterDirection.Input)
            Dim N2 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@N2", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim ID2 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ID2", SqlDbType.Int, 0, ParameterDirection.Input)
            ' @TCSamount and @AddlCessAmt are sent only on edit, each fixed at 0.
            Dim TCSamount As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TCSamount", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim ID3 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)
            If cboCostCentre.SelectedValue IsNot Nothing Then
                If cboCostCentre.SelectedValue < 1 Then
                    ID3 = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)
                Else
                    ID3 = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, cboCostCentre.SelectedValue, ParameterDirection.Input)
                End If
            End If
            Dim AddlCessAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)

            Params.Add(parJournalDt)
            Params.Add(parVouID)
            Params.Add(parEntryScreen)
            Params.Add(parJournalRemarks)
            Params.Add(parDrAccID)
            Params.Add(parCrAccID)
            Params.Add(parAmount)
            Params.Add(parDrSide)
            Params.Add(parEntryScreen1)
            Params.Add(parAddDescription)
            Params.Add(parLessDescription)
            Params.Add(parCreatedUser)
            Params.Add(parAddAmount)
            Params.Add(parLessAmount)
            Params.Add(parRoundOffAmt)
            Params.Add(partax_amt)
            Params.Add(ID1)
            Params.Add(T1)
            Params.Add(T11)
            Params.Add(Memo)
            Params.Add(AdjDescription)
            Params.Add(AdjAmt)
            Params.Add(AdjReferance)
            Params.Add(CessAmt)
            Params.Add(parGuid)
            Params.Add(T2)
            Params.Add(T3)
            Params.Add(D2)
            Params.Add(N2)
            Params.Add(ID2)
            Params.Add(TCSamount)
            Params.Add(ID3)
            Params.Add(AddlCessAmt)

            ' Same connection and status handling as the add path: a False entry 0 means entry 2
            ' holds the message to show.
            oSQL.Paramertic.RunStored("usp_EditPurchaseSale", eConnString.BussinessOrData, Params, -100)

            g1 = CType(Params(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False
            If g1 = True Then
                MessageBox.Show(Params(2).Value.ToString)
            Else

            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' F4 in the vendor combo opens a blank frmVendor and reloads the list afterwards. Unlike
    ''' lblVendor_DoubleClick, this reload offers only PrimaryLavelID 36 and 27 and does not restore
    ''' the previous selection.
    ''' </summary>
    Private Sub cboCrAc_KeyDown(sender As Object, e As KeyEventArgs) Handles cboCrAc.KeyDown
        Try
            If e.KeyCode = Keys.F4 Then
                Me.Opacity = 0.1
                Dim ofrm As New frmVendor
                ofrm.ShowDialog()
                ofrm.Dispose()
                Me.Opacity = 1
                cboCrAc.DataSource = oSQL.openQuery("select nm,hID from accList " _
                                     & "WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=36 OR PrimaryLavelID=27) ORDER BY nm", -100)
                Me.Refresh()
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Closes the wait form shown at the start of Load once the form is on screen.
    ''' </summary>
    Private Sub frmServiceReceive_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        SplashScreenManager1.CloseWaitForm()
    End Sub

    ''' <summary>
    ''' Prints the account ledger of the current voucher's vendor for a period the user picks, after
    ''' checking the user's PrintAcLedger right. It needs a current row whose CrAccGUID string is 36
    ''' characters, the length of a hyphenated GUID; any other length exits silently.
    ''' </summary>
    Private Sub btnLedger_Click(sender As Object, e As EventArgs) Handles btnLedger.Click
        If Not LocalUsrRole.PrintAcLedger Then
            MessageBox.Show("You are not authorised to print ledger")
            Exit Sub
        End If
        If obs.Count > 0 Then
            If obs.Current("CrAccGUID").ToString.Length <> 36 Then Exit Sub
        Else
            Exit Sub
        End If
        Try
            Dim myStartDt As Date = oOption1.MyFromDt
            Dim myEndDt As Date = oOption1.MyToDt
            ' The period starts from oOption1's saved range. After the dialog, the values in
            ' myStartDt and myEndDt are stored back through SetMyPeriod.
            ZENVAREX.DialogTo.Periodx(myStartDt, myEndDt, ePeriodSpan.Dt1ToDt2, eSpanRestrict.NoRestrict, True, True)
            oOption1.SetMyPeriod(myStartDt, myEndDt)
            ' The opening balance sums amount before the start date, matching the vendor's GUID
            ' against DrAccGUID. A Nothing or empty result leaves 0.
            Dim oDrBalBefore As Object = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE DrAccGUID = " & oLIB.Strings.ToSave(obs.Current("CrAccGUID")) & " AND journal_dt < " & oLIB.Dates.ToSaveSql(myStartDt))
            Dim decDrBalBefore As Decimal = 0
            If Not oDrBalBefore Is Nothing Then
                If oDrBalBefore.ToString.Length > 0 Then
                    decDrBalBefore = oDrBalBefore
                End If
            End If
            ' The closing balance sums amount up to and including the end date, not only within
            ' the chosen period.
            Dim oDrBal As Object = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE DrAccGUID = " & oLIB.Strings.ToSave(obs.Current("CrAccGUID")) & " AND journal_dt <= " & oLIB.Dates.ToSaveSql(myEndDt))
            Dim decDrBal As Decimal = 0
            If Not oDrBal Is Nothing Then
                If oDrBal.ToString.Length > 0 Then
                    decDrBal = oDrBal
                End If
            End If

            ' The debit and credit totals both sum dr_amt up to the end date, split by dr_side 1
            ' and dr_side 0.
            Dim oTotDr As Object = oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccGUID = " & oLIB.Strings.ToSave(obs.Current("CrAccGUID")) & " AND dr_side=1 AND journal_dt <= " & oLIB.Dates.ToSaveSql(myEndDt))
            Dim decTotDr As Decimal = 0
            If Not oTotDr Is Nothing Then
                If oTotDr.ToString.Length > 0 Then
                    decTotDr = oTotDr
                End If
            End If
            Dim oTotCr As Object = oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccGUID = " & oLIB.Strings.ToSave(obs.Current("CrAccGUID")) & " AND dr_side=0 AND journal_dt <= " & oLIB.Dates.ToSaveSql(myEndDt))
            Dim decTotCr As Decimal = 0
            If Not oTotCr Is Nothing Then
                If oTotCr.ToString.Length > 0 Then
                    decTotCr = oTotCr
                End If
            End If
            Dim params As New ArrayList
            params.Add(myStartDt)
            params.Add(myEndDt)
            params.Add(decDrBalBefore)
            params.Add(decDrBal)
            params.Add(decTotDr)
            params.Add(decTotCr)
            Dim ochartID As Object = oSQL.Run.GetValue("SELECT identifier FROM acclist WHERE AccGUID = " & oLIB.Strings.ToSave(obs.Current("CrAccGUID")))
            params.Add(ochartID.ToString())

            Dim rpt As New sCrystalAttribs
            rpt.SetDefault()
            rpt.WinTitle = "Accounts Books"
            rpt.DisplayGroupTree = False
            rpt.ShowGroupTreeButton = False
            ' The record selection limits AccountsLedger rows to the vendor's DrAccGUID and the
            ' inclusive start-to-end range; the balances passed in params were computed separately
            ' above.
            HisabSAP.Reports.Preview("RepoAccountsLedger.rpt", rpt, "{AccountsLedger.DrAccGUID} = " & oLIB.Strings.ToSave(obs.Current("CrAccGUID")) & " AND {AccountsLedger.journal_dt} >= DateTime(" & oLIB.Dates.ToSaveSql(myStartDt) & ") AND {AccountsLedger.journal_dt} <= DateTime(" & oLIB.Dates.ToSaveSql(myEndDt) & ")", params, Nothing)
            Me.Focus()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens CashbookPaymentNew for the current vendor's CrAccID, under the same 36-character
    ''' CrAccGUID check as btnLedger_Click but without its role check.
    ''' </summary>
    Private Sub btnCashbook_Click(sender As Object, e As EventArgs) Handles btnCashbook.Click
        If obs.Count > 0 Then
            If obs.Current("CrAccGUID").ToString.Length <> 36 Then Exit Sub
        Else
            Exit Sub
        End If
        Try
            Me.Opacity = 0.1
            Dim ofrm As New CashbookPaymentNew
            ofrm.myVendorID = obs.Current("CrAccID")
            ofrm.ShowDialog()
            ofrm.Dispose()
            Me.Opacity = 1
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens frmVendor with nothing preloaded; unlike lblVendor_DoubleClick, the vendor list is not
    ''' reloaded afterwards.
    ''' </summary>
    Private Sub CButton1_Click(sender As Object, e As EventArgs) Handles CButton1.Click
        Try
            Me.Opacity = 0.1
            Dim ofrm As New frmVendor
            ofrm.ShowDialog()
            ofrm.Dispose()
            Me.Opacity = 1
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_AfterModeChange(sender As Object, ByVale As HisabSys.AemModeChangeArges) Handles oAEM1.AfterModeChange
        If oOption1.CostCentre = True Then
            lblCostCentre.Visible = True
            cboCostCentre.Visible = True
        Else
            lblCostCentre.Visible = False
            cboCostCentre.Visible = False
        End If
    End Sub
End Class
End Namespace
