' Drives a sales order entry form through the mode controller oAEM1. On load it sets up oAEM1,
' limits RecNavigator1 to sales order rows, fills the credit account, route and cost centre lists
' and formats the item grid. It then binds header fields to obs, computed totals to obsTotal and
' the TCS amount to obs1. The mode events decide which controls can be edited. OnAddEdit prepares
' a new entry with an empty item grid and a date kept inside the company year, and oldRoute,
' captured in AfterModeChange, carries the last route into the next new order. BeforeDel and
' BeforeSave can cancel the action through e.Cancel.
Imports System.ComponentModel
Imports HisabSys
Imports HisabSys.AEM
Imports HisabSys.Controls
Imports HisabSys.DataMaster
Imports HisabSys.SystemData
Imports HisabSys.oLIB

Namespace HisabGST
Partial Public Class frmSalesOrder
    Inherits HisabSys.oFormBase



    ''' <summary>
    ''' Each amount box takes its decimal places from oOPTION1.DecimalAmt, so the totals and the
    ''' add, less and round-off amounts all show the same precision.
    ''' </summary>
    Private Sub frmSalesOrder_DE() Handles Me.DE
        txtDrAmt.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
        txtAddAmt.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
        txtLessAmt.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
        txtRoundOffAmt.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
        txtGrossSales.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
    End Sub

    Private Sub frmSalesOrder_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.CancelButton = btnExit
            With oAEM1
                .setTagInvert(btnFind)
                .setTagInvert(btnPrint)
                .setTagInvert(btnOpenDetails)
                .setTagInvert(btnLedger)
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
            End With

            With RecNavigator1
                .SetConnString()
                ' The parent rows must have dr_side 0 and both entryScreen and EntryType equal to
                ' 'SalesOrder', so the navigator never steps onto rows of any other entry type.
                .TableParent.Filter = "dr_side=0 AND entryScreen='SalesOrder'  AND EntryType='SalesOrder'"
                .SetPARENT(obs, "SalesOrder")
            End With

            With cboCrAc
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' When SundryListType is set, the credit list takes accounts from four primary
                ' level IDs (35, 36, 27, 22); otherwise it uses only 35 and 27.
                If oOPTION1.SundryListType = True Then

                    'LOAD ACCOUNT LIST cr SIDE
                    CType(cboCrAc, ComboBox).DataSource = oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 " &
                                                                             "AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=36 " &
                                                                             "OR PrimaryLavelID=27 OR PrimaryLavelID=22) ORDER BY nm", -100)
                Else

                    'LOAD ACCOUNT LIST cr SIDE
                    CType(cboCrAc, ComboBox).DataSource = oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 " &
                                                                         "AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=27) " &
                                                                         "ORDER BY nm", -100)

                End If

                ' The list starts with nothing selected, and BeforeSave treats an index of -1 as a
                ' blank credit account.
                .SelectedIndex = -1
            End With

            With cboRoute
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' Routes come from ListMaster group 2, and OnAddEdit selects the hID value 77 from
                ' this list as its default.
                cboRoute.DataSource = oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=2 ORDER BY nm", eConnString.BussinessOrData, -100)
                .SelectedIndex = -1
            End With

            With cboCostCentre
                .DisplayMember = "nm"
                .ValueMember = "hID"
                cboCostCentre.DataSource = oSQL.openQuery("select nm, hID, PrimaryLavelID from CostCentre ORDER BY nm", eConnString.BussinessOrData, -100)
                .SelectedIndex = -1
            End With

            With DataGridView1
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True

                .RowHeades.RowNumbersOn = True
                .RowHeades.HeadersWidth = 45
            End With

            ' Captions and widths pair by position, twelve of each, so Item gets 200 and Amount
            ' gets 80.
            With DataGridView1.ColDisplay
                .CaptionList = "Item, Batch, Qty, Free,Tot Qty,Unit,MRP, Rate, Tax%,I. Dis%,T. Dis%,Amount"
                .WidthList = "200,90,60,50,65,50,70,70,60,65,65,80"
            End With

            DataGridView1.Font = New Font(DataGridView1.Font.FontFamily, 11)
            DataGridView1.ColHeades.HeadersHeight = 30

            ' These column indexes follow the caption order, so quantities show one decimal and
            ' Tax% shows three (12.5 displays as 12.500). Reordering the captions means
            ' renumbering these lines.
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

            ' The WHERE 1=0 query returns no rows but gives obs1 the journalDetails columns, so
            ' that txttcs can bind to TCSamount below.
            obs1.DataSource = oSQL.openQuery("SELECT * FROM journalDetails WHERE 1=0")

            dtJournalDt.SetBind(obs, "journal_dt")
            txtVouNum.SetBind(obs, "voucher_id")
            cboCrAc.SetBind(obs, "CrAccID", "SelectedValue")
            txtNarration.SetBindTrim(obs, "journal_remarks")

            txtName.SetBindTrim(obs, "T1")
            txtAddress.SetBindTrim(obs, "T11")
            cboRoute.SetBind(obs, "ID1", "SelectedValue")
            cboCostCentre.SetBind(obs, "ID3", "SelectedValue")
            txtAddDescription.SetBindTrim(obs, "AddDescription")
            txtAddAmt.SetBind(obs, "AddAmt")
            txtLessDescription.SetBindTrim(obs, "LessDescription")
            txtLessAmt.SetBind(obs, "LessAmt")
            txtRoundOffAmt.SetBind(obs, "RoundOffAmt")
            txtGrossSales.SetBind(obs, "GrossAmt")

            ' Gross, cess and tax are bound to obsTotal rather than obs, which is why OnAddEdit
            ' and AfterModeChange keep these boxes disabled.
            txtDrAmt.SetBind(obsTotal, "TotGross")
            txtCess.SetBind(obsTotal, "TotCess")
            txtVAT.SetBind(obsTotal, "TotTax")
            txttcs.SetBind(obs1, "TCSamount")

            TxtBuyerOrderNo.SetBind(obs, "BuyerOrderNo")
            DtBuyerOrderDate.SetBind(obs, "BuyerOrderDate")

            TxtBuyerRefNo.SetBind(obs, "BuyerRefNo")
            DtDeliveryDate.SetBind(obs, "DeliveryDate")
            TxtOurRefNo.SetBind(obs, "OurRefNo")
            ' The approver binds through Text instead of SelectedValue, so the shown name is what
            ' gets stored, even if it was typed.
            CboApprovedBy.SetBind(obs, "ApprovedBy", "Text")
            DtApprovedDate.SetBind(obs, "ApprovedDate")

            RecNavigator1.DeRefresh()
        Catch ex As Exception
            ' An exception here skips every later step, so bindings after the failing line stay
            ' unset while the form still opens.
            MyError.Show(ex)
        End Try
    End Sub

    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        Try
            ' The tax box is disabled in every mode.
            txtVAT.Enabled = False

            If oAEM1.addmode = True Then 'Add Mode

                ' The route of obs1's current row is kept in oldRoute for OnAddEdit, and 0 is kept
                ' when obs1 is empty, which makes OnAddEdit fall back to route 77.
                If obs1.Count > 0 Then
                    oldRoute = obs1.Current("id1")
                Else
                    oldRoute = 0
                End If

                ' With sal_round on, the round-off amount cannot be typed, and only RoundOff in
                ' BeforeSave sets it. Add and edit modes follow the same rule, and other modes
                ' leave the enabled state as it was.
                If oOPTION1.sal_round = False Then
                    txtRoundOffAmt.Enabled = True
                Else
                    txtRoundOffAmt.Enabled = False
                End If
            Else
                If oAEM1.editmode = True Then 'Edit Mode
                    If oOPTION1.sal_round = False Then
                        txtRoundOffAmt.Enabled = True
                    Else
                        txtRoundOffAmt.Enabled = False
                    End If
                Else
                End If
            End If

            ' Label and combo are shown or hidden together, and this is checked again on every
            ' mode change.
            If oOPTION1.CostCentre = True Then
                lblCostCentre.Visible = True
                cboCostCentre.Visible = True
            Else
                lblCostCentre.Visible = False
                cboCostCentre.Visible = False
            End If

        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub


    ''' <summary>
    ''' Deletion is refused first by role. After that, the current journal is checked for rows in
    ''' SalesOrderDetails, and any count above zero cancels the delete.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeDel
        If LocalUsrRole.DeleteSales = False Then
            MessageBox.Show("You are not authorised to delete sales")
            e.Cancel = True
        Else
            Try
                If obs.Count > 0 Then
                    ' For example, a journal with three SalesOrderDetails rows gives lnPRows = 3,
                    ' so the delete is cancelled.
                    Dim lnPRows As Integer = oSQL.Run.GetValue("SELECT COUNT(journalGUID) FROM SalesOrderDetails WHERE journalGUID = " & CType(obs.Current, DataRowView).Item("journalGUID").ToString.ToSave, eConnString.BussinessOrData)

                    If lnPRows > 0 Then
                        Dim lessDelete As System.Windows.Forms.DialogResult = Msg.Show("Transaction present purchase delete not possible", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)
                        e.Cancel = True
                        Exit Sub
                    End If
                Else
                    ' An empty binding source has no current row to delete, so the action is
                    ' cancelled.
                    MessageBox.Show("No record")
                    e.Cancel = True
                    Exit Sub
                End If
            Catch ex As Exception
                MyError.Show(ex)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Reads and writes _myjournalguid directly, with no checks.
    ''' </summary>
    Public Property myjournalguid() As String
        Get
            Return _myjournalguid
        End Get
        Set(Value As String)
            _myjournalguid = Value
        End Set
    End Property

    Private Sub oAEM1_OnAddEdit(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.addmode = True Then
                ' A new entry starts with lsCrNoteGUID emptied.
                lsCrNoteGUID = ""

                txtVouNum.Enabled = False
                lblLedger.Text = ""
                ' The WHERE 1=0 query gives a new entry an empty grid that still has the twelve
                ' item columns. Their order matches the captions set on load.
                DataGridView1.DataSource = oSQL.openQuery("select ItemNm AS 'Item',batch AS 'Batch',qty AS qty,freeqty AS free," &
                                                          "totqty AS 'Tot Qty',UnitSymbol,mrpall AS MRP,billRate AS 'Rate',taxPercent AS 'Tax%'," &
                                                          "idiscPercent,TradeDiscPercent,netAmt AS 'Net Amount' from SalesOrderItemTran WHERE 1 = 0", eConnString.BussinessOrData, -100)

                ' A default date inside the company year, ends included, is used as is. One before the
                ' opening date is moved to the opening date, and one after the closing date is
                ' moved to the closing date.
                If Master.Default_dt >= BusinessData.Options.Company.OpeningDt And Master.Default_dt <= BusinessData.Options.Company.ClosingDt Then
                    dtJournalDt.Value = Master.Default_dt
                ElseIf Master.Default_dt < BusinessData.Options.Company.OpeningDt Then
                    dtJournalDt.Value = BusinessData.Options.Company.OpeningDt
                ElseIf Master.Default_dt > BusinessData.Options.Company.ClosingDt Then
                    dtJournalDt.Value = BusinessData.Options.Company.ClosingDt
                End If
                ' Clearing the credit account makes the user pick one, because BeforeSave rejects
                ' an index of -1.
                cboCrAc.SelectedIndex = -1
                ' Route 77 is the default unless routes drive the customer list. In that case the
                ' route remembered from the previous record is reused when it is positive.
                If oOPTION1.ShowCustomerListByRoute = False Then
                    cboRoute.SelectedValue = 77 'Direct
                Else
                    If oldRoute > 0 Then
                        cboRoute.SelectedValue = oldRoute
                    Else
                        cboRoute.SelectedValue = 77 'Direct
                    End If
                End If
            End If

            ' Editing an existing order locks date, route and credit account and unlocks the
            ' voucher number; add mode does the reverse for the voucher number.
            If oAEM1.editmode = True And oAEM1.addmode = False Then
                dtJournalDt.Enabled = False
                cboRoute.Enabled = False
                cboCrAc.Enabled = False
                txtVouNum.Enabled = True
            End If

            ' Gross sales, gross, cess and TCS are locked in both add and edit.
            txtDrAmt.Enabled = False
            txtGrossSales.Enabled = False
            txtCess.Enabled = False
            txttcs.Enabled = False

            ' Without route-based customer lists the route stays locked at the value chosen above.
            If oOPTION1.ShowCustomerListByRoute = True Then
            Else
                cboRoute.Enabled = False
            End If

        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in order and the first failure wins: the date must fall between the company
    ''' opening and closing dates, ends included, and then a credit account must be chosen.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeSave
        Try

            Dim OKtoSave As Boolean = False

            If dtJournalDt.Value < BusinessData.Options.Company.OpeningDt Or dtJournalDt.Value > BusinessData.Options.Company.ClosingDt Then
                Msg.Show("Date beyond date", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)
                OKtoSave = False
                dtJournalDt.Focus()

            ElseIf cboCrAc.SelectedIndex = -1 Then
                Msg.Show("Cr A/C Blank", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)
                OKtoSave = False
                cboCrAc.Focus()

            Else
                OKtoSave = True
            End If

            ' RoundOff runs whether or not the checks passed, so the round-off amount may change
            ' even when the save is cancelled.
            Call RoundOff()

            ' Saving goes ahead only when OKtoSave is True; an exception before this line leaves
            ' e.Cancel unchanged.
            e.Cancel = Not OKtoSave
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub


End Class

End Namespace
