' Maintains purchase-return debit-note journals (dr_side 0, entry screen and entry type
' 'PurchaseReturn') together with their header adjustments, and saves them through stored
' procedures. RecNavigator1 moves through the filtered journal rows bound to obs. After each move,
' AfterNavigation loads the matching journalDetails row into obs1, the ItemLedger lines into the
' grid and the tax totals into obsTotal, all keyed on journalGUID. oAEM1 raises the add, edit,
' save and delete events handled here: an add saves through usp_AddPurchaseSale, an edit through
' usp_EditPurchaseSale and a delete through usp_DeleteJournal. Item lines are entered in a
' separate dialog opened from btnOpenDetails; afterwards the totals are recomputed and the header
' is saved again through EditPurchase.
Imports HisabSys
Imports HisabSAP
Imports HisabSys.AEM
Imports HisabSys.Controls
Imports HisabSys.DataMaster
Imports HisabSys.oLIB.Msg
Imports HisabSys.DGVPrinterHelper
Imports HisabSys.ZENVAREX.Dialogs
Imports HisabSys.SystemData
Imports HisabSys.BusinessData
Imports HisabSys.BusinessData.Options
Imports HisabGstES
Imports HisabGST.HisabError
Namespace HisabGST
Public Class frmServiceReturnDrNote
    Inherits HisabSys.oFormBase
#Region "Declaration "
    ''' <summary>
    ''' Binds the current journal header row. RecNavigator1 fills it through SetPARENT, and most
    ''' handlers read journalGUID or hID from its Current row.
    ''' </summary>
    Private obs As New BindingSource
    ''' <summary>
    ''' Holds the journalDetails row of the current journal: the add and less amounts with their
    ''' descriptions, the round off and the gross.
    ''' </summary>
    Private obs1 As New BindingSource
    Private obsItemTran As New BindingSource
    ''' <summary>
    ''' Holds the totals row from ItemTranGroupByJournalGUID for the current journal, which feeds
    ''' the tax and cess boxes.
    ''' </summary>
    Private obsTotal As New BindingSource
    ''' <summary>
    ''' Filled with the company table only when printing, so that address and licence fields can be
    ''' passed to the report.
    ''' </summary>
    Private obsCompany As New BindingSource
    Private oACC1 As New oAccounts
    ''' <summary>
    ''' Read by DeletejournalDetails as the journalGUID value for its delete filter.
    ''' </summary>
    Private strhGUID As String = ""
    Private strJournalGUID As String = ""
    Private strPhoto As String = ""
#End Region
    ''' <summary>
    ''' Sets up mode handling and data binding. The credit-account list is loaded once here. Header
    ''' controls then bind to obs, adjustment controls to obs1 and tax totals to obsTotal, and the
    ''' navigator is refreshed so the bindings show the current row.
    ''' </summary>
    Private Sub frmServiceReturnDrNote_DE() Handles Me.DE
        Try
            Me.CancelButton = btnExit
            With Me.oAEM1
                .setTagInvert(btnFind)
                .setTagInvert(btnPrint)
                .setTagInvert(btnOpenDetails)
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
            End With


            With cboCrAc
                ' Only active accounts with is_ledger below 2 and one of the listed PrimaryLavelID
                ' values can be chosen as the credit account. lblVendor_DoubleClick reloads the
                ' same query.
                .DataSource = DataMaster.oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID = 35 OR PrimaryLavelID = 36 OR PrimaryLavelID=38 OR PrimaryLavelID=27) ORDER BY nm", -100)
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .SelectedIndex = -1
            End With


            Me.dtJournalDt.SetBind(Me.obs, "journal_dt", False)
            Me.txtVouNum.SetBind(Me.obs, "voucher_id", False)
            Me.txtDrAmt.SetBind(Me.obs, "dr_amt", False)
            ' Binds by SelectedValue, so the journal's CrAccID selects the account row whose hID
            ' matches.
            Me.cboCrAc.SetBind(Me.obs, "CrAccID", "SelectedValue", False)
            Me.txtNarration.SetBind(Me.obs, "journal_remarks", False)

            Me.txtAddDescription.SetBind(Me.obs1, "AddDescription", False)
            Me.txtAddAmt.SetBind(Me.obs1, "AddAmt", False)
            Me.txtLessDescription.SetBind(Me.obs1, "LessDescription", False)
            Me.txtLessAmt.SetBind(Me.obs1, "LessAmt", False)

            Me.txtRoundOffAmt.SetBind(Me.obs1, "RoundOffAmt", False)
            Me.txtGrossPurchase.SetBind(Me.obs1, "GrossAmt", False)


            ' is_memo is bound to the combo's SelectedIndex, so the stored value is the item
            ' position: index 0 is false and index 1 is true.
            Me.cboMemo.SetBind(Me.obs, "is_memo", "SelectedIndex", False)
            Me.txtCess.SetBind(Me.obsTotal, "TotCess", False)
            Me.txtVAT.SetBind(Me.obsTotal, "TotTax", False)
            Me.RecNavigator1.DeRefresh()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmServiceReturnDrNote_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            With Me.RecNavigator1
                .SetConnString()
                ' Restricts navigation to purchase-return journals with dr_side 0. btnFilter_Click
                ' rebuilds this same filter with or without a vendor condition, and both find
                ' handlers reuse it as their WHERE clause.
                .TableParent.Filter = "dr_side=0 AND entryScreen='PurchaseReturn' AND EntryType='PurchaseReturn'"
                ' Loads journal rows keyed by hID into obs; every GotoID call on this form looks
                ' records up by that key.
                .SetPARENT(Me.obs, "journal", "hID")
            End With

            With Me.DataGridView1
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True

                .RowHeades.RowNumbersOn = True
                .RowHeades.HeadersWidth = 40
            End With
            With Me.DataGridView1.ColDisplay
                .CaptionList = "Item, Batch, Quantity, Rate, Tax%, Net Amount"
                .WidthList = "420,100,100,130,100,150"
            End With

            With Me.DataGridView1.ColHeades
                .ApplyCustom = True
                .FillColor.FillColor = Color.Pink
                .FillColor.FillColorA = Color.DarkGreen
                .FillColor.FillColorB = Color.Yellow
                .FillColor.FillColorC = Color.Firebrick
            End With

            Me.DataGridView1.Font = New Font(Me.DataGridView1.Font.FontFamily, 12)

            Me.DataGridView1.ColHeades.HeadersHeight = 30

            ' Columns 2 to 5 are Quantity, Rate, Tax and Net Amount, shown with two decimals. The
            ' indexes follow the column order of the grid queries, so reordering those SELECT
            ' lists also shifts these formats.
            Me.DataGridView1.Columns(2).DefaultCellStyle.Format = "n2"
            Me.DataGridView1.Columns(3).DefaultCellStyle.Format = "n2"
            Me.DataGridView1.Columns(4).DefaultCellStyle.Format = "n2"
            Me.DataGridView1.Columns(5).DefaultCellStyle.Format = "n2"
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeDel(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        Try
            If Me.obs.Count > 0 Then
                ' A journal that still has ItemTran lines cannot be deleted. The count is taken by
                ' journalGUID, so the item lines have to be removed first.
                Dim rowCnt As Integer = DataMaster.oSQL.Run.GetValue("SELECT COUNT(journalGUID) FROM ItemTran WHERE journalGUID = " & oLIB.Strings.ToSave(Me.obs.Current("journalGUID").ToString), eConnString.BussinessOrData)
                If rowCnt > 0 Then
                    Msg.Show("Transaction present purchase delete not possible", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                    e.Cancel = True
                End If
            Else
                ' With nothing loaded the delete is cancelled, because OnDel reads journalGUID
                ' from the current row.
                Windows.Forms.MessageBox.Show("No record")
                e.Cancel = True
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnAddEdit(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.addmode Then
                ' WHERE 1 = 0 returns no rows but keeps the grid's column set, so a new return
                ' starts with an empty item list.
                Me.DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',totqty AS 'Quantity',prate AS 'Rate',TaxPercent AS 'Tax',netAmt AS 'Net Amount' from ItemLedger WHERE 1 = 0", eConnString.BussinessOrData, -100)
                ' Clamps the default date into the company year. A default date equal to the
                ' opening or closing date is used as it is.
                If SystemData.Master.Default_dt >= Company.OpeningDt And SystemData.Master.Default_dt <= Company.ClosingDt Then
                    dtJournalDt.Value = SystemData.Master.Default_dt
                ElseIf SystemData.Master.Default_dt < Company.OpeningDt Then
                    dtJournalDt.Value = Company.OpeningDt
                ElseIf SystemData.Master.Default_dt > Company.ClosingDt Then
                    dtJournalDt.Value = Company.ClosingDt
                End If


                ' Clears the vendor so the user has to pick one. cboMemo starts at index 1, which
                ' saves is_memo as true.
                cboCrAc.SelectedIndex = -1
                cboMemo.SelectedIndex = 1
            End If

            ' These totals are derived from the item lines and adjustments in btnOpenDetails_Click
            ' and txtAddAmt_Validated, so they stay read-only in both add and edit mode.
            txtDrAmt.Enabled = False
            txtVAT.Enabled = False
            txtCess.Enabled = False

            txtRoundOffAmt.Enabled = False
            txtGrossPurchase.Enabled = False
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

#Region "Before save journal"
    Private Sub oAEM1_BeforeSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try

            Dim blnOk As Boolean = False
            ' Repeats the company-year range check at save time, because the date can be changed
            ' after OnAddEdit clamped it. A rejected date cancels the save and moves focus to the
            ' date box.
            If dtJournalDt.Value < Company.OpeningDt Or dtJournalDt.Value > Company.ClosingDt Then
                Msg.Show("Date beyond date", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                blnOk = False
                dtJournalDt.Focus()
            Else
                blnOk = True
            End If
            e.Cancel = Not blnOk
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
#End Region

#Region "Add new Journal"
    Private Sub oAEM1_OnAddSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            ' MkParam3Collection supplies the leading entries of the list. After the call, index 0
            ' is read as the SqlBoolean success flag and index 2 as the message, so the parameters
            ' added below have to stay after them.
            Dim Prms As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)

            Dim paramYear As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.DateTime, dtJournalDt.Value, ParameterDirection.Input)
            Dim paramVoucherId As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.VarChar, txtVouNum.Text, ParameterDirection.Input)
            Dim paramEntryType As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "PurchaseReturn", ParameterDirection.Input)
            Dim paramNarration As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)

            ' The debit account is fixed at 30 for every return, and the credit account is the
            ' chosen vendor. If cboCrAc.SelectedValue is Nothing, ToString throws, and the catch
            ' block shows the error and cancels the save.
            Dim paramDrAccID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 30, ParameterDirection.Input)
            Dim paramCrAccID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue.ToString, ParameterDirection.Input)
            ' dr_amt is taken from the disabled txtDrAmt box. Tax is sent as 0 here; EditPurchase
            ' later sends the txtVAT total after the details dialog closes.
            Dim paramDrAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Text, ParameterDirection.Input)
            Dim paramDr_Side As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)

            Dim paramEntryScreen As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "PurchaseReturn", ParameterDirection.Input)
            Dim paramIsPrinted As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@isprinted", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim paramAddDescription As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.Char, txtAddDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim paramLessDescription As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.Char, txtLessDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim paramCreateUser As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, update_by.ToString, ParameterDirection.Input)

            Dim paramAddAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, txtAddAmt.Value.ToString, ParameterDirection.Input)
            Dim paramLessAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, txtLessAmt.Value.ToString, ParameterDirection.Input)
            Dim paramRoundOffAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, txtRoundOffAmt.Value.ToString, ParameterDirection.Input)

            Dim paramTaxAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim paramID1 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ID1", SqlDbType.Int, 0, ParameterDirection.Input)
            ' T1, T11, T2, T3, D2, N2 and ID1 to ID3 carry fixed empty or zero values on every
            ' save from this form.
            Dim paramT1 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim paramT11 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T11", SqlDbType.VarChar, "", ParameterDirection.Input)
            ' The SelectedIndex becomes the bit value: 0 saves false and 1 saves true.
            Dim paramis_memo As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, Me.cboMemo.SelectedIndex, ParameterDirection.Input)

            Dim paramAdjDescription As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AdjDescription", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim paramAdjAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AdjAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim paramAdjReferance As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AdjReferance", SqlDbType.Char, "", ParameterDirection.Input)
            Dim paramCessAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCess.Value.ToString, ParameterDirection.Input)
            Dim paramT2 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T2", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim paramT3 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T3", SqlDbType.VarChar, "", ParameterDirection.Input)

            Dim paramD2 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@D2", SqlDbType.NVarChar, Nothing, ParameterDirection.Input)
            Dim paramN2 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@N2", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim paramID2 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ID2", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim paramID3 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)
            'Entry To journal table
            Prms.Add(paramYear)
            Prms.Add(paramVoucherId)
            Prms.Add(paramEntryType)
            Prms.Add(paramNarration)

            Prms.Add(paramDrAccID)
            Prms.Add(paramCrAccID)
            Prms.Add(paramDrAmt)
            Prms.Add(paramDr_Side)

            Prms.Add(paramEntryScreen)
            Prms.Add(paramIsPrinted)
            Prms.Add(paramAddDescription)
            Prms.Add(paramLessDescription)
            Prms.Add(paramCreateUser)

            Prms.Add(paramAddAmt)
            Prms.Add(paramLessAmt)
            Prms.Add(paramRoundOffAmt)

            Prms.Add(paramTaxAmt)
            Prms.Add(paramID1)
            Prms.Add(paramT1)
            Prms.Add(paramT11)
            Prms.Add(paramis_memo)

            Prms.Add(paramAdjDescription)
            Prms.Add(paramAdjAmt)
            Prms.Add(paramAdjReferance)

            Prms.Add(paramCessAmt)
            Prms.Add(paramT2)
            Prms.Add(paramT3)

            Prms.Add(paramD2)
            Prms.Add(paramN2)
            Prms.Add(paramID2)
            Prms.Add(paramID3)
            ' If the procedure returns a false flag, its message is shown and the add is
            ' cancelled.
            DataMaster.oSQL.Paramertic.RunStored("usp_AddPurchaseSale", eConnString.BussinessOrData, Prms, -100)
            If CType(Prms(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                Windows.Forms.MessageBox.Show(Prms.Item(2).Value.ToString)
                e.Cancel = True
            End If
            ' Moves focus to the details button, where the item lines of the new return are
            ' entered.
            btnOpenDetails.Select()
        Catch ex As Exception
            clsCommon.ShowError(ex)
            e.Cancel = True
        End Try
    End Sub
#End Region

    Private Sub oAEM1_BeforeEdit(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        Try
            ' Editing needs a current row, because EditPurchase reads journalGUID from
            ' obs.Current.
            If Me.obs.Count = 0 Then
                Windows.Forms.MessageBox.Show("No record")
                e.Cancel = True
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnEditSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        ' Errors inside EditPurchase are shown there, and this handler never sets e.Cancel.
        EditPurchase()
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub oAEM1_OnDel(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim strText As String = "Want to delete this transsaction"

            ' Styles the confirmation box before it is shown.
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)


            ' Only a Yes answer deletes. The journal is removed by journalGUID through
            ' usp_DeleteJournal, and the current user is passed as edit_user.
            If Msg.Show(strText & "?", 2, oLIB.Msg.eMsgBtns.OKCancel, oLIB.Msg.eMsgIcon.Question) = eYesNoANS.Yes Then


                Dim Prms As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)

                Dim paramEditUser As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, update_by.ToString, ParameterDirection.Input)
                Dim paramJournalGUID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, Me.obs.Current("journalGUID").ToString, ParameterDirection.Input)
                'Entry To journal table
                Prms.Add(paramEditUser)
                Prms.Add(paramJournalGUID)
                DataMaster.oSQL.Paramertic.RunStored("usp_DeleteJournal", eConnString.BussinessOrData, Prms, -100)
                ' A false flag shows the procedure's message, but e.Cancel is left unset.
                If CType(Prms(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                    Windows.Forms.MessageBox.Show(Prms.Item(2).Value.ToString)
                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A right-click previews PurchaseReturn.rpt for the current journal, passing its journalGUID
    ''' as the only formula value. It requires the PrintPurchaseReturn role and a current row whose
    ''' CrAccID is above 0.
    ''' </summary>
    Private Sub btnPrint_MouseDown(sender As Object, e As MouseEventArgs) Handles btnPrint.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If LocalUsrRole.PrintPurchaseReturn = False Then
                Windows.Forms.MessageBox.Show("You are not authorised to print purchase return")
                Exit Sub
            End If
            If Me.obs.Count > 0 Then
                If Me.obs.Current("CrAccID") <= 0 Then
                    Exit Sub
                End If
            Else
                Exit Sub
            End If

            Dim oInfo As sCrystalAttribs = New sCrystalAttribs
            oInfo.SetDefault()
            oInfo.WinTitle = "Purchase Return"
            oInfo.DisplayGroupTree = False
            oInfo.ShowGroupTreeButton = False

            Dim arrlFormula As ArrayList = New ArrayList

            Dim bval As Decimal = 0.0
            bval = Val(txtGrossPurchase.Value)
            If bval.ToString.Length > 0 Then

                arrlFormula.Add(Me.obs.Current("journalGUID").ToString)

                HisabSAP.Reports.Preview("PurchaseReturn.rpt", oInfo, "", arrlFormula, Nothing)
                Me.Focus()
            Else
                Windows.Forms.MessageBox.Show("No record")
            End If
        End If
    End Sub

    ''' <summary>
    ''' A left-click previews an invoice layout chosen by the options. It requires a current row
    ''' with a gross amount above 0 and a business type of 1, 2, 3, 4 or 6; any other business type
    ''' prints nothing and shows no message.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Try

            If Me.obs.Count > 0 Then
                Dim arrlFormula As ArrayList = New ArrayList


                If txtGrossPurchase.Value > 0 Then
                    Dim oInfo As sCrystalAttribs = New sCrystalAttribs
                    oInfo.SetDefault()
                    oInfo.WinTitle = "Purchase Return"
                    oInfo.DisplayGroupTree = False
                    oInfo.ShowGroupTreeButton = False

                    If oOPTION1.BusinessType = 1 Or oOPTION1.BusinessType = 2 Or oOPTION1.BusinessType = 6 Or oOPTION1.BusinessType = 3 Or oOPTION1.BusinessType = 4 Then
                        ' The company row supplies add3, add4, dl_no and tin as formula values, in
                        ' that order.
                        Me.obsCompany.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM company", -100)


                        arrlFormula.Add(Me.obsCompany.Current("add3").ToString)
                        arrlFormula.Add(Me.obsCompany.Current("add4").ToString)
                        arrlFormula.Add(Me.obsCompany.Current("dl_no").ToString)
                        arrlFormula.Add(Me.obsCompany.Current("tin").ToString)


                        ' PrinterType and DrNote pick the layout: DrNote1 uses
                        ' PurchaseReturnInvoice.rpt and DrNote2 uses PurchaseReturnInvoice_2.rpt,
                        ' for both Laser and DMP80. Any other combination opens no report. The
                        ' selection formula limits the report to rows whose journalID equals this
                        ' journal's hID.
                        If oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.DrNote.Trim = "DrNote1" Then
                            HisabSAP.Reports.Preview("PurchaseReturnInvoice.rpt", oInfo, "{ItemLedgerForPurchaseReturnPrint.journalID} = " & Me.obs.Current("hID").ToString, arrlFormula, Nothing)
                        ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.DrNote.Trim = "DrNote2" Then
                            HisabSAP.Reports.Preview("PurchaseReturnInvoice_2.rpt", oInfo, "{ItemLedgerForPurchaseReturnPrint.journalID} = " & Me.obs.Current("hID").ToString, arrlFormula, Nothing)
                        ElseIf oOPTION1.PrinterType.Trim = "DMP80" And oOPTION1.DrNote.Trim = "DrNote1" Then
                            HisabSAP.Reports.Preview("PurchaseReturnInvoice.rpt", oInfo, "{ItemLedgerForPurchaseReturnPrint.journalID} = " & Me.obs.Current("hID").ToString, arrlFormula, Nothing)
                        ElseIf oOPTION1.PrinterType.Trim = "DMP80" And oOPTION1.DrNote.Trim = "DrNote2" Then
                            HisabSAP.Reports.Preview("PurchaseReturnInvoice_2.rpt", oInfo, "{ItemLedgerForPurchaseReturnPrint.journalID} = " & Me.obs.Current("hID").ToString, arrlFormula, Nothing)
                        End If


                        Me.Focus()
                    End If

                Else
                    Windows.Forms.MessageBox.Show("No record")
                End If
            Else
                Windows.Forms.MessageBox.Show("No record")
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens vendor maintenance with this form dimmed, then reloads the credit-account list so that
    ''' new or renamed vendors appear. Replacing the DataSource resets the combo, so the current
    ''' journal is revisited by hID to re-apply its bound CrAccID; with no record loaded, the combo
    ''' is simply cleared.
    ''' </summary>
    Private Sub lblVendor_DoubleClick(sender As Object, e As EventArgs) Handles lblVendor.DoubleClick
        Try
            Me.Opacity = 0.1
            Dim f As New frmVendor
            f.ShowDialog()
            f.Dispose()
            Me.Opacity = 1.0
            If Me.obs.Count > 0 Then
                Dim CrHID As Integer = Me.obs.Current("hID")
                Me.cboCrAc.DataSource = DataMaster.oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID = 35 OR PrimaryLavelID = 36 OR PrimaryLavelID=38 OR PrimaryLavelID=27) ORDER BY nm", -100)
                With Me.RecNavigator1
                    .GotoID(CrHID)
                End With
            Else
                Me.cboCrAc.DataSource = DataMaster.oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID = 35 OR PrimaryLavelID = 36 OR PrimaryLavelID=38 OR PrimaryLavelID=27) ORDER BY nm", -100)
                Me.cboCrAc.SelectedIndex = -1
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the item-line dialog for the current journal, then rebuilds the header totals from the
    ''' saved lines and stores them through EditPurchase. GotoID with the saved hID then returns the
    ''' navigator to the same record and reloads its bound data.
    ''' </summary>
    Private Sub btnOpenDetails_Click(sender As Object, e As EventArgs) Handles btnOpenDetails.Click
        Try
            If Me.obs.Count > 0 Then
                Dim curID As Integer = Me.obs.Current("hID")

                Me.Opacity = 0.1
                If oOPTION1.BusinessType = 1 Then
                    Dim f As New frmServiceRetuTran
                    f.Text = "Purchase Return" & " :: " & Me.cboCrAc.Text & " :: Bill No :: " & txtVouNum.Text
                    f.myHguid = Me.obs.Current("journalGUID").ToString
                    f.myJournalID = Me.obs.Current("hID")
                    f.ShowDialog()
                    f.Dispose()
                Else
                    Dim f As New frmServiceRetuTran
                    f.Text = "Purchase Return" & " :: " & Me.cboCrAc.Text & " :: Bill No :: " & txtVouNum.Text
                    f.myHguid = Me.obs.Current("journalGUID").ToString
                    f.myJournalID = Me.obs.Current("hID")
                    f.ShowDialog()
                    f.Dispose()
                End If

                Me.Opacity = 1.0
                ' Reads the item totals again after the dialog closes; null sums become 0.
                Me.obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE journalGUID = " & oLIB.Strings.ToSave(Me.obs.Current("journalGUID").ToString), -100)
                If Me.obsTotal.Count > 0 Then
                    Dim varTotTex As Decimal
                    Dim varTot As Decimal
                    txtDrAmt.Text = IIf(IsDBNull(Me.obsTotal.Current("TotGross")), 0, Me.obsTotal.Current("TotGross"))
                    txtVAT.Text = IIf(IsDBNull(Me.obsTotal.Current("TotTax")), 0, Me.obsTotal.Current("TotTax"))
                    txtCess.Text = IIf(IsDBNull(Me.obsTotal.Current("TotCess")), 0, Me.obsTotal.Current("TotCess"))
                    ' Round off brings the total to a whole number. With 1000 gross, 180.45 tax, 0
                    ' cess, 10 added and -5 less, the total is 1185.45; Math.Round gives 1185, so
                    ' round off is -0.45 and gross is 1185. Math.Round on a Decimal rounds halves
                    ' to even, so 100.50 gives 100 and 101.50 gives 102.
                    varTot = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value
                    varTotTex = Math.Round(varTot)
                    txtRoundOffAmt.Text = varTotTex - varTot
                    txtGrossPurchase.Text = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value
                Else
                    ' With no item lines, all totals reset to zero and the gross is just the add
                    ' and less amounts.
                    txtDrAmt.Text = 0
                    txtVAT.Text = 0
                    txtCess.Text = 0
                    txtRoundOffAmt.Text = 0.00
                    txtGrossPurchase.Text = txtDrAmt.Value + txtVAT.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value
                End If

                ' Saves the recomputed totals to the journal whether or not the form is in edit
                ' mode.
                EditPurchase()
                With RecNavigator1
                    .GotoID(curID)
                End With
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each move reloads the detail row, the item grid and the totals for the new journal. With no
    ''' record, WHERE 1 = 0 gives empty sources of the same shape, so bound controls clear instead
    ''' of keeping the previous values.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(e As ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If Me.obs.Count > 0 Then
                Me.obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM journalDetails WHERE journalGUID = " & oLIB.Strings.ToSave(Me.obs.Current("journalGUID").ToString), -100)

                Me.DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',totqty AS 'Quantity',prate AS 'Rate',TaxPercent AS 'Tax',netAmt AS 'Net Amount' from ItemLedger WHERE journalGUID = " & oLIB.Strings.ToSave(Me.obs.Current("journalGUID").ToString), eConnString.BussinessOrData, -100)
                Me.obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE journalGUID = " & oLIB.Strings.ToSave(Me.obs.Current("journalGUID").ToString), -100)

            Else
                Me.obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM journalDetails WHERE 1 = 0", -100)
                Me.DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',totqty AS 'Quantity',prate AS 'Rate',TaxPercent AS 'Tax',netAmt AS 'Net Amount' from ItemLedger WHERE 1 = 0", eConnString.BussinessOrData, -100)
                Me.obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE 1 = 0 ", -100)
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the journalDetails rows matching a filter built by GetExpr from strhGUID. Failures
    ''' are shown to the user and not rethrown.
    ''' </summary>
    Private Sub DeletejournalDetails(ByVal journalguid As String)
        Try

            Dim strTableName As String = "journalDetails"
            Dim strFilter As String = GetExpr("journalGUID", strhGUID, eDataType.Strings)
            DataMaster.oSQL.Run.DeleteCommand(strTableName, strFilter, eConnString.BussinessOrData)
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the add, less or round-off box is validated. A positive less amount is flipped to
    ''' negative (for example, 50 becomes -50), so a single sum handles both additions and
    ''' deductions. The round off and gross are then rebuilt the same way as in
    ''' btnOpenDetails_Click.
    ''' </summary>
    Private Sub txtAddAmt_Validated(sender As Object, e As EventArgs) Handles txtAddAmt.Validated, txtLessAmt.Validated, txtRoundOffAmt.Validated
        Try
            If Me.txtLessAmt.Value > 0 Then
                Me.txtLessAmt.Text = -1 * Me.txtLessAmt.Value
            End If

            Dim varTot As Decimal = 0.0
            Dim varTotTex As Decimal = 0.0
            varTot = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value
            varTotTex = Math.Round(varTot)
            txtRoundOffAmt.Text = varTotTex - varTot
            txtGrossPurchase.Text = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub cmdDocuments_Click(sender As Object, e As EventArgs) Handles cmdDocuments.Click
    End Sub

    ''' <summary>
    ''' Checks the FindSalesReturn role before opening the browse list.
    ''' </summary>
    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        If LocalUsrRole.FindSalesReturn = False Then
            Windows.Forms.MessageBox.Show("You are not authorised to find sales return")
            Exit Sub
        End If

        Try
            Dim curID As Object
            ListBrow.WindowSize = New System.Drawing.Size(800, 500)
            ListBrow.CaptionList = "Date,Voucher,Name,Pending,Remarks,ID"
            ListBrow.WidthList = "100,100,300,60,230,0"
            ListBrow.CloseSupportForFilteredBlank = True
            ListBrow.BinarySearch = True
            ' The browse list uses the navigator's current filter as its WHERE clause, so an
            ' active vendor filter narrows the list too. Search runs on the account name, and the
            ' hidden hID column (width 0) is returned.
            curID = ListBrow.Show("SELECT journal_dt,voucher_id,dbo.acclist.nm as CrAccNm,is_memo,journal_remarks,journal.hID FROM journal LEFT OUTER JOIN  dbo.acclist ON dbo.journal.CrAccID = acclist.hID WHERE " & Me.RecNavigator1.TableParent.Filter & " ORDER BY journal_dt", "hID", "CrAccNm", "Purchase Return List", Nothing, 3)
            If Not curID Is Nothing Then
                ' Nothing or a non-positive result leaves the current record unchanged.
                If curID > 0 Then
                    With Me.RecNavigator1
                        .GotoID(curID)
                    End With
                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A right-click variant that searches by voucher number instead of account name; it runs
    ''' without the role check.
    ''' </summary>
    Private Sub btnFind_MouseDown(sender As Object, e As MouseEventArgs) Handles btnFind.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim curID As Object
            ListBrow.WindowSize = New System.Drawing.Size(800, 500)
            ListBrow.CaptionList = "Date,Voucher,Name,Pending,Remarks,ID"
            ListBrow.WidthList = "100,100,300,60,230,0"
            ListBrow.CloseSupportForFilteredBlank = True
            ListBrow.BinarySearch = True
            curID = ListBrow.Show("SELECT journal_dt,voucher_id,dbo.acclist.nm as CrAccNm,is_memo,journal_remarks,journal.hID FROM journal LEFT OUTER JOIN  dbo.acclist ON dbo.journal.CrAccID = acclist.hID WHERE " & Me.RecNavigator1.TableParent.Filter & " ORDER BY journal_dt", "hID", "voucher_id", "Purchase Return List by Voucher No", Nothing, 3)
            If curID > 0 Then
                With Me.RecNavigator1
                    .GotoID(curID)
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the current journal through usp_EditPurchaseSale, keyed by journalGUID from
    ''' obs.Current. It uses the same parameter layout as the add save, but adds the GUID and uses
    ''' edit_user in place of create_user and isprinted.
    ''' </summary>
    Private Sub EditPurchase()
        Try
            Dim Prms As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)

            ' The date is passed as its long date text rather than as the DateTime value used by
            ' the add save.
            Dim paramYear As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.DateTime, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim paramVoucherId As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.VarChar, txtVouNum.Text, ParameterDirection.Input)
            Dim paramEntryType As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "PurchaseReturn", ParameterDirection.Input)
            Dim paramNarration As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)

            Dim paramDrAccID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 30, ParameterDirection.Input)
            Dim paramCrAccID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim paramDrAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Text, ParameterDirection.Input)
            Dim paramDr_Side As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)

            Dim paramEntryScreen As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "PurchaseReturn", ParameterDirection.Input)
            Dim paramAddDescription As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.Char, txtAddDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim paramLessDescription As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.Char, txtLessDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim paramEditUser As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, update_by.ToString, ParameterDirection.Input)

            Dim paramAddAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, txtAddAmt.Value.ToString, ParameterDirection.Input)
            Dim paramLessAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, txtLessAmt.Value.ToString, ParameterDirection.Input)
            Dim paramRoundOffAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, txtRoundOffAmt.Value.ToString, ParameterDirection.Input)

            ' Unlike the add save, tax_amt carries txtVAT, the tax total loaded from the item
            ' lines.
            Dim paramTaxAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, txtVAT.Text, ParameterDirection.Input)
            Dim paramID1 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ID1", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim paramT1 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim paramT11 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T11", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim paramis_memo As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, Me.cboMemo.SelectedIndex, ParameterDirection.Input)

            Dim paramAdjDescription As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AdjDescription", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim paramAdjAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AdjAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim paramAdjReferance As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AdjReferance", SqlDbType.Char, "", ParameterDirection.Input)
            Dim paramCessAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCess.Value.ToString, ParameterDirection.Input)
            Dim paramjournalGUID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, Me.obs.Current("journalGUID").ToString, ParameterDirection.Input)

            Dim paramT2 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T2", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim paramT3 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T3", SqlDbType.VarChar, "", ParameterDirection.Input)

            Dim paramD2 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@D2", SqlDbType.NVarChar, Nothing, ParameterDirection.Input)
            Dim paramN2 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@N2", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim paramID2 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ID2", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim paramID3 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)
            'Entry To journal table
            Prms.Add(paramYear)
            Prms.Add(paramVoucherId)
            Prms.Add(paramEntryType)
            Prms.Add(paramNarration)

            Prms.Add(paramDrAccID)
            Prms.Add(paramCrAccID)
            Prms.Add(paramDrAmt)
            Prms.Add(paramDr_Side)

            Prms.Add(paramEntryScreen)
            Prms.Add(paramAddDescription)
            Prms.Add(paramLessDescription)
            Prms.Add(paramEditUser)

            Prms.Add(paramAddAmt)
            Prms.Add(paramLessAmt)
            Prms.Add(paramRoundOffAmt)

            Prms.Add(paramTaxAmt)
            Prms.Add(paramID1)
            Prms.Add(paramT1)
            Prms.Add(paramT11)
            Prms.Add(paramis_memo)

            Prms.Add(paramAdjDescription)
            Prms.Add(paramAdjAmt)
            Prms.Add(paramAdjReferance)

            Prms.Add(paramCessAmt)
            Prms.Add(paramjournalGUID)
            Prms.Add(paramT2)
            Prms.Add(paramT3)

            Prms.Add(paramD2)
            Prms.Add(paramN2)
            Prms.Add(paramID2)
            Prms.Add(paramID3)
            DataMaster.oSQL.Paramertic.RunStored("usp_EditPurchaseSale", eConnString.BussinessOrData, Prms, -100)
            ' A false flag only shows the message; nothing is returned, so callers cannot tell
            ' success from failure.
            If CType(Prms(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                Windows.Forms.MessageBox.Show(Prms.Item(2).Value.ToString)
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub cboMemo_LostFocus(sender As Object, e As EventArgs) Handles cboMemo.LostFocus
        btnEdit.Select()
    End Sub

    ''' <summary>
    ''' Double-clicking the label unlocks cboMemo only during add or edit; otherwise the combo is
    ''' disabled again.
    ''' </summary>
    Private Sub lblFinalised_DoubleClick(sender As Object, e As EventArgs) Handles lblFinalised.DoubleClick
        If oAEM1.addmode = True Or oAEM1.editmode = True Then
            Me.cboMemo.Enabled = True
        Else
            Me.cboMemo.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Toggles a vendor filter on the navigator, using the button caption as the state. When the
    ''' caption is 'Filter', the chosen vendor's CrAccID is added to the filter, and a vendor must
    ''' be selected. When it is 'Remove Filter', the base filter is restored. SetPARENT is called
    ''' again so that obs reloads under the new filter.
    ''' </summary>
    Private Sub btnFilter_Click(sender As Object, e As EventArgs) Handles btnFilter.Click
        If Me.btnFilter.Text = "Filter" Then
            If Me.cboCrAc.SelectedValue Is Nothing Then
                Exit Sub
            End If
            Me.btnFilter.Text = "Remove Filter"
            With Me.RecNavigator1
                .TableParent.Filter = "dr_side=0 AND entryScreen='PurchaseReturn' AND EntryType='PurchaseReturn' AND CrAccID=" & Me.cboCrAc.SelectedValue.ToString
                .SetPARENT(Me.obs, "journal", "hID")
            End With
        Else
            Me.btnFilter.Text = "Filter"
            With Me.RecNavigator1
                .TableParent.Filter = "dr_side=0 AND entryScreen='PurchaseReturn' AND EntryType='PurchaseReturn'"
                .SetPARENT(Me.obs, "journal", "hID")
            End With
        End If
    End Sub
End Class
End Namespace
