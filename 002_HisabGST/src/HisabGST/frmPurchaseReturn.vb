' Maintains purchase-return vouchers: header rows in the journal table limited to PurchaseReturn
' entries, their add, less and round-off details, and a read-only grid of their item lines.
' RecNavigator1 moves the current header row through obs, and after each move AfterNavigation
' reloads obs1, the item grid and obsTotal for that row's journalGUID. The oAEM1 mode manager
' raises BeforeSave, OnAddSave, OnEditSave, BeforeDel and OnDel, which check the bound fields and
' send them to stored procedures on the business connection. Item lines are entered in a separate
' dialog opened from btnOpenDetails. After that dialog closes, totals and round-off are recomputed
' and the header is saved again through EditPurchase.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports HisabGST.HisabError
Imports HisabSAP
Imports HisabSys
Imports HisabSys.DataMaster

Namespace HisabGST
Public Class frmPurchaseReturn
    ''' <summary>
    ''' Header binding source, attached to the journal table by SetPARENT in Load. Its Current row
    ''' supplies journalGUID, hID and CrAccID to almost every handler, so most handlers first check
    ''' that obs.Count is above zero.
    ''' </summary>
    Dim obs As New BindingSource
    ''' <summary>
    ''' Holds the journalDetails row of the current voucher, reloaded in AfterNavigation. The add,
    ''' less, round-off and gross boxes are bound to it.
    ''' </summary>
    Dim obs1 As New BindingSource
    Dim obsItemTran As New BindingSource
    ''' <summary>
    ''' Holds the per-journal totals row from ItemTranGroupByJournalGUID. txtCess and txtVAT are
    ''' bound to it, and btnOpenDetails reads TotGross, TotTax and TotCess from it.
    ''' </summary>
    Dim obsTotal As New BindingSource
    ''' <summary>
    ''' Filled from the company table only while printing. Its first row supplies the four values
    ''' passed to the invoice report.
    ''' </summary>
    Dim obsCompany As New BindingSource

    Dim oACC1 As New oAccounts

    ''' <summary>
    ''' Used as the journalGUID value in the delete condition that DeletejournalDetails builds.
    ''' </summary>
    Dim strhGUID As String = ""

    Dim strJournalGUID As String = ""
    Dim strPhoto As String = ""

    ''' <summary>
    ''' Configures the oAEM1 button modes, fills the vendor list and binds every control to obs,
    ''' obs1 or obsTotal. The navigator refresh comes last, after all bindings exist.
    ''' </summary>
    Private Sub frmPurchaseReturn_DE() Handles Me.DE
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

            Dim strQ As String

            ' Lists ledger accounts with is_ledger below 2 that are active and have PrimaryLavelID
            ' 36 or 27, sorted by name. Value member hID is the id stored in CrAccID.
            ' SelectedIndex -1 leaves nothing chosen until a record is bound.
            With cboCrAc
                strQ = "select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=36 OR PrimaryLavelID=27) ORDER BY nm"
                .DataSource = oSQL.openQuery(strQ)
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .SelectedIndex = -1
            End With

            ' Header fields bind to the journal row. CrAccID binds through SelectedValue, so the
            ' combo shows the account whose hID equals the stored id.
            dtJournalDt.SetBind(obs, "journal_dt")
            txtVouNum.SetBind(obs, "voucher_id")
            txtDrAmt.SetBind(obs, "dr_amt")
            cboCrAc.SetBind(obs, "CrAccID", "SelectedValue")
            txtNarration.SetBind(obs, "journal_remarks")

            txtAddDescription.SetBind(obs1, "AddDescription")
            txtAddAmt.SetBind(obs1, "AddAmt")
            txtLessDescription.SetBind(obs1, "LessDescription")
            txtLessAmt.SetBind(obs1, "LessAmt")
            txtRoundOffAmt.SetBind(obs1, "RoundOffAmt")
            txtGrossPurchase.SetBind(obs1, "GrossAmt")
            ' is_memo binds to the combo's SelectedIndex, so item positions 0 and 1 stand for the
            ' stored bit. The save routines send the same index as @is_memo.
            cboMemo.SetBind(obs, "is_memo", "SelectedIndex")
            ' Tax and cess follow the totals query rather than the journal row. They change only
            ' when obsTotal is reloaded or btnOpenDetails writes to them.
            txtCess.SetBind(obsTotal, "TotCess")
            txtVAT.SetBind(obsTotal, "TotTax")
            RecNavigator1.DeRefresh()
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the navigator and grid appearance. TableParent.Filter set here is also read by both
    ''' find handlers and replaced by btnFilter, so the list browsers always match the records the
    ''' navigator can reach.
    ''' </summary>
    Private Sub frmPurchaseReturn_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            With RecNavigator1
                .SetConnString()

                ' These three conditions equal the fixed @dr_side, @entryScreen and @EntryType
                ' values sent by OnAddSave and EditPurchase. A saved voucher with any other values
                ' would not appear on this screen.
                .TableParent.Filter = "dr_side=0 AND entryScreen='PurchaseReturn' AND EntryType='PurchaseReturn'"

                .SetPARENT(obs, "journal", "hID")
            End With

            With DataGridView1
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = True
                .RowHeades.HeadersWidth = 40
            End With

            ' The six captions and widths line up with the six columns selected from ItemLedger in
            ' OnAddEdit and AfterNavigation. The order of those columns must match this list.
            With DataGridView1.ColDisplay
                .CaptionList = "Item, Batch, Quantity, Rate, Tax%, Net Amount"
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
            ' Indexes 2 to 5 are Quantity, Rate, Tax and Net Amount, shown with two decimals.
            ' Indexes 0 and 1, Item and Batch, keep their default format.
            DataGridView1.Columns(2).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(3).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(4).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(5).DefaultCellStyle.Format = "n2"
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletion is cancelled when no record is current, or when ItemTran still has rows for the
    ''' current journalGUID. Only a voucher with no item transactions reaches OnDel.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.BeforeDel
        Try
            If obs.Count > 0 Then
                Dim intCount As Integer = oSQL.Run.GetValue("SELECT COUNT(journalGUID) FROM ItemTran WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), eConnString.BussinessOrData)
                If intCount > 0 Then
                    Call oLIB.Msg.Show("Transaction present purchase delete not possible", Me.Text)
                    e.Cancel = True
                End If
            Else
                MessageBox.Show("No record")
                e.Cancel = True
            End If
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs for both add and edit. Only add mode clears the item grid, picks a date and resets
    ''' vendor and memo. Both modes then lock the five computed boxes.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.addmode = True Then
                ' WHERE 1 = 0 returns the six ItemLedger columns with no rows, so a new voucher
                ' starts with an empty grid that keeps its captions.
                DataGridView1.DataSource = oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',totqty AS 'Quantity',billrate AS 'Rate',TaxPercent AS 'Tax',netAmt AS 'Net Amount' from ItemLedger WHERE 1 = 0", eConnString.BussinessOrData)
                ' The default date is kept when inside the company year, ends included. An earlier
                ' date snaps to OpeningDt and a later one to ClosingDt.
                If (SystemData.Master.Default_dt >= BusinessData.Options.Company.OpeningDt And SystemData.Master.Default_dt <= BusinessData.Options.Company.ClosingDt) Then
                    dtJournalDt.Value = SystemData.Master.Default_dt
                ElseIf SystemData.Master.Default_dt < BusinessData.Options.Company.OpeningDt Then
                    dtJournalDt.Value = BusinessData.Options.Company.OpeningDt
                ElseIf SystemData.Master.Default_dt > BusinessData.Options.Company.ClosingDt Then
                    dtJournalDt.Value = BusinessData.Options.Company.ClosingDt
                End If
                ' A new voucher starts with no vendor chosen and memo index 1, which the save
                ' sends as @is_memo bit 1.
                cboCrAc.SelectedIndex = -1
                cboMemo.SelectedIndex = 1
            End If
            ' These five values come from obsTotal and the round-off formula, not from typing.
            ' They stay disabled in edit mode as well.
            txtDrAmt.Enabled = False
            txtVAT.Enabled = False
            txtCess.Enabled = False
            txtRoundOffAmt.Enabled = False
            txtGrossPurchase.Enabled = False
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts only dates from OpeningDt through ClosingDt, both ends included. A date equal to
    ''' either bound passes. A date one day before OpeningDt is refused, the message is shown, focus
    ''' returns to the date picker and e.Cancel stops the save.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim b As Boolean = False

            If ((dtJournalDt.Value < BusinessData.Options.Company.OpeningDt) Or (dtJournalDt.Value > BusinessData.Options.Company.ClosingDt)) Then
                Call oLIB.Msg.Show("Date beyond date", Me.Text)
                b = False
                dtJournalDt.Focus()
            Else
                b = True
            End If
            e.Cancel = Not b
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the parameter list for usp_AddPurchaseSale and runs it on the business connection.
    ''' The list comes from MkParam3Collection and the inputs are appended to it, so its first three
    ''' positions stay fixed. After the call, entry 0 is read as a success flag and entry 2 as the
    ''' message.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            Dim oPara As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection
            Dim pPara As SqlClient.SqlParameter
            Dim pPara1 As SqlClient.SqlParameter

            ' The journal date is sent as its long-date text in an NVarChar parameter.
            pPara = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString)
            pPara1 = oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.VarChar, txtVouNum.Text)

            ' EntryType, entryScreen and dr_side carry the same values as the navigator filter in
            ' Load. This keeps a new voucher inside the list this form shows.
            Dim pPara2 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "PurchaseReturn")

            Dim pPara16 As SqlClient.SqlParameter
            pPara16 = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString)

            Dim pPara10 As SqlClient.SqlParameter
            ' The debit account is fixed at 30 for every voucher from this screen. The user
            ' chooses only the credit-side account in cboCrAc.
            pPara10 = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 30)

            Dim pPara13 As SqlClient.SqlParameter
            pPara13 = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue.ToString)

            Dim pPara24 As SqlClient.SqlParameter
            ' dr_amt is whatever txtDrAmt holds when saving. btnOpenDetails fills that box with
            ' the item gross total. @tax_amt is sent as 0 on add, while EditPurchase sends txtVAT.
            pPara24 = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Text)

            Dim pPara25 As SqlClient.SqlParameter
            pPara25 = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0)

            Dim pPara26 As SqlClient.SqlParameter
            pPara26 = oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "PurchaseReturn")

            Dim pPara27 As SqlClient.SqlParameter
            ' A new voucher is stored as not printed. EditPurchase does not send this field.
            pPara27 = oSQL.Paramertic.MkParam("@isprinted", SqlDbType.Bit, 0)

            Dim pPara28 As SqlClient.SqlParameter
            pPara28 = oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.Char, txtAddDescription.Text.ToString.Trim)

            Dim pPara29 As SqlClient.SqlParameter
            pPara29 = oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.Char, txtLessDescription.Text.ToString.Trim)

            Dim objPara1 As SqlClient.SqlParameter
            ' The current user's id is recorded as creator. EditPurchase sends the same value as
            ' @edit_user.
            objPara1 = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by.ToString)

            Dim objPara2 As SqlClient.SqlParameter
            ' Add, less and round-off amounts go as the text of each box's Value. LessAmt is
            ' already negative, because the Validated handler negates a positive entry.
            objPara2 = oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, CStr(txtAddAmt.Value.ToString))

            Dim objPara3 As SqlClient.SqlParameter
            objPara3 = oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, CStr(txtLessAmt.Value.ToString))

            Dim objPara4 As SqlClient.SqlParameter
            objPara4 = oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, CStr(txtRoundOffAmt.Value.ToString))

            Dim objPara5 As SqlClient.SqlParameter
            ' From here, @tax_amt, @ID1, @T1, @T11, the three adjustment fields, @T2, @T3, @D2,
            ' @N2, @ID2 and @ID3 all get fixed zero, empty or Nothing values. This screen supplies
            ' no data for them.
            objPara5 = oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, 0)

            Dim objPara6 As SqlClient.SqlParameter
            objPara6 = oSQL.Paramertic.MkParam("@ID1", SqlDbType.Int, 0)

            Dim objPara7 As SqlClient.SqlParameter
            objPara7 = oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, "")

            Dim objPara8 As SqlClient.SqlParameter
            objPara8 = oSQL.Paramertic.MkParam("@T11", SqlDbType.VarChar, "")

            Dim objPara9 As SqlClient.SqlParameter
            ' The memo combo's index, 0 or 1, becomes the bit value.
            objPara9 = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, cboMemo.SelectedIndex)

            Dim objPara10 As SqlClient.SqlParameter
            objPara10 = oSQL.Paramertic.MkParam("@AdjDescription", SqlDbType.VarChar, "")

            Dim objPara11 As SqlClient.SqlParameter
            objPara11 = oSQL.Paramertic.MkParam("@AdjAmt", SqlDbType.Decimal, 0)

            Dim objPara12 As SqlClient.SqlParameter
            objPara12 = oSQL.Paramertic.MkParam("@AdjReferance", SqlDbType.Char, "")

            Dim objPara17 As SqlClient.SqlParameter
            objPara17 = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCess.Value.ToString)

            Dim objPara13 As SqlClient.SqlParameter
            objPara13 = oSQL.Paramertic.MkParam("@T2", SqlDbType.VarChar, "")

            Dim objPara14 As SqlClient.SqlParameter
            objPara14 = oSQL.Paramertic.MkParam("@T3", SqlDbType.VarChar, "")

            Dim objPara18 As SqlClient.SqlParameter
            objPara18 = oSQL.Paramertic.MkParam("@D2", SqlDbType.NVarChar, Nothing)

            Dim objPara19 As SqlClient.SqlParameter
            objPara19 = oSQL.Paramertic.MkParam("@N2", SqlDbType.Decimal, 0)

            Dim objPara20 As SqlClient.SqlParameter
            objPara20 = oSQL.Paramertic.MkParam("@ID2", SqlDbType.Int, 0)

            Dim objPara21 As SqlClient.SqlParameter
            objPara21 = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0)

            ' Inputs are appended after the three entries already in the collection. Appending
            ' leaves entries 0 and 2 at the positions read back after the call.
            oPara.Add(pPara)
            oPara.Add(pPara1)
            oPara.Add(pPara2)
            oPara.Add(pPara16)
            oPara.Add(pPara10)
            oPara.Add(pPara13)
            oPara.Add(pPara24)
            oPara.Add(pPara25)
            oPara.Add(pPara26)
            oPara.Add(pPara27)
            oPara.Add(pPara28)
            oPara.Add(pPara29)
            oPara.Add(objPara1)
            oPara.Add(objPara2)
            oPara.Add(objPara3)
            oPara.Add(objPara4)
            oPara.Add(objPara5)

            oPara.Add(objPara6)
            oPara.Add(objPara7)
            oPara.Add(objPara8)
            oPara.Add(objPara9)
            oPara.Add(objPara10)
            oPara.Add(objPara11)
            oPara.Add(objPara12)
            oPara.Add(objPara17)
            oPara.Add(objPara13)
            oPara.Add(objPara14)
            oPara.Add(objPara18)
            oPara.Add(objPara19)
            oPara.Add(objPara20)
            oPara.Add(objPara21)

            Call oSQL.Paramertic.RunStored("usp_AddPurchaseSale", eConnString.BussinessOrData, oPara)

            ' A false flag shows the message text returned in entry 2. A true flag shows nothing.
            If CType(oPara(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(oPara(2).Value.ToString)
            End If
            ' Focus moves to the details button, because item lines are entered in a separate
            ' dialog once the header row exists.
            btnOpenDetails.Select()
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Editing needs a current record. Without one, the message is shown and e.Cancel stops the
    ''' edit.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.BeforeEdit
        Try
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            End If
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Edit saves use the same routine that btnOpenDetails calls after recomputing totals.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.OnEditSave
        Call EditPurchase()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' After BeforeDel has confirmed there are no ItemTran rows, asks for confirmation. Then runs
    ''' usp_DeleteJournal with the current user and the current journalGUID.
    ''' </summary>
    Private Sub oAEM1_OnDel(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim msg As String = "Want to delete this transsaction"
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            ' Only a Yes answer continues. Any other answer leaves the voucher in place.
            Dim yn As eYesNoANS = oLIB.Msg.Show(msg & "?", 2, oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question)
            If yn = eYesNoANS.yes Then
                Dim oPara As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection
                Dim pPara21 As SqlClient.SqlParameter
                pPara21 = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString)

                Dim pPara1 As SqlClient.SqlParameter
                pPara1 = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, obs.Current("journalGUID").ToString)

                oPara.Add(pPara21)
                oPara.Add(pPara1)

                Call oSQL.Paramertic.RunStored("usp_DeleteJournal", eConnString.BussinessOrData, oPara)

                ' Reads the result the same way as the add routine: entry 0 is the success flag,
                ' and entry 2 holds the message shown on failure.
                If CType(oPara(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                    MessageBox.Show(oPara(2).Value.ToString)
                End If
            End If
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A right click prints the plain PurchaseReturn.rpt layout, and a left click goes through
    ''' btnPrint_Click instead. It requires the PrintPurchaseReturn permission and a current row
    ''' whose CrAccID is above zero. Otherwise it returns without printing; only the permission
    ''' failure shows a message.
    ''' </summary>
    Private Sub btnPrint_MouseDown(sender As Object, e As MouseEventArgs) Handles btnPrint.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If LocalUsrRole.PrintPurchaseReturn = False Then
                MessageBox.Show("You are not authorised to print purchase return")
                Exit Sub
            End If
            If obs.Count > 0 Then
                If obs.Current("CrAccID") <= 0 Then
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
            Dim oCA As New sCrystalAttribs
            oCA.SetDefault()
            oCA.WinTitle = "Purchase Return"
            oCA.DisplayGroupTree = False
            oCA.ShowGroupTreeButton = False

            ' The report gets no selection formula. The current journalGUID is passed as the only
            ' item in its argument list.
            Dim arr As New ArrayList()

            Dim GrossAmt As New System.Decimal()

            GrossAmt = Val(txtGrossPurchase.Value)

            If GrossAmt.ToString.Length > 0 Then
                arr.Add(obs.Current("journalGUID").ToString)
                Call Reports.Preview("PurchaseReturn.rpt", oCA, "", arr)
                Me.Focus()
            Else
                MessageBox.Show("No record")
            End If
        End If
    End Sub

    ''' <summary>
    ''' A left click prints an invoice layout. It needs a current record with a gross amount above
    ''' zero, and a business type in the listed group. The layout depends on PrinterType and DrNote:
    ''' DrNote1 uses PurchaseReturnInvoice.rpt and DrNote2 uses PurchaseReturnInvoice_2.rpt, for
    ''' both Laser and DMP80. Any other pairing previews nothing.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try
            If obs.Count > 0 Then
                Dim arr As New ArrayList()
                If txtGrossPurchase.Value > 0 Then

                    Dim oCA As New sCrystalAttribs
                    oCA.SetDefault()
                    oCA.WinTitle = "Purchase Return"
                    oCA.DisplayGroupTree = False
                    oCA.ShowGroupTreeButton = False

                    ' Business types outside this list skip the preview without any message.
                    If oOPTION1.BusinessType = eBusinessTypes.Wholesale Or oOPTION1.BusinessType = eBusinessTypes.Manufacturing Or oOPTION1.BusinessType = eBusinessTypes.trading Or oOPTION1.BusinessType = eBusinessTypes.Restaurant Or oOPTION1.BusinessType = eBusinessTypes.Hardware Or oOPTION1.BusinessType = eBusinessTypes.Retail Then

                        ' obsCompany.Current is the first company row. Its add3, add4, dl_no and
                        ' tin values are passed in that order as the report's arguments.
                        obsCompany.DataSource = oSQL.openQuery("SELECT * FROM company")
                        arr.Add(obsCompany.Current("add3").ToString)
                        arr.Add(obsCompany.Current("add4").ToString)
                        arr.Add(obsCompany.Current("dl_no").ToString)
                        arr.Add(obsCompany.Current("tin").ToString)

                        ' Both settings are trimmed before comparing. A PrinterType of " Laser "
                        ' with DrNote "DrNote2" therefore still selects
                        ' PurchaseReturnInvoice_2.rpt.
                        If oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.DrNote.Trim = "DrNote1" Then
                            ' The selection formula limits the print view to rows whose journalID
                            ' equals the current header's hID.
                            Call Reports.Preview("PurchaseReturnInvoice.rpt", oCA, "{ItemLedgerForPurchaseReturnPrint.journalID} = " & obs.Current("hID").ToString, arr)
                        ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.DrNote.Trim = "DrNote2" Then
                            Call Reports.Preview("PurchaseReturnInvoice_2.rpt", oCA, "{ItemLedgerForPurchaseReturnPrint.journalID} = " & obs.Current("hID").ToString, arr)
                        ElseIf oOPTION1.PrinterType.Trim = "DMP80" And oOPTION1.DrNote.Trim = "DrNote1" Then
                            Call Reports.Preview("PurchaseReturnInvoice.rpt", oCA, "{ItemLedgerForPurchaseReturnPrint.journalID} = " & obs.Current("hID").ToString, arr)
                        ElseIf oOPTION1.PrinterType.Trim = "DMP80" And oOPTION1.DrNote.Trim = "DrNote2" Then
                            Call Reports.Preview("PurchaseReturnInvoice_2.rpt", oCA, "{ItemLedgerForPurchaseReturnPrint.journalID} = " & obs.Current("hID").ToString, arr)
                        End If

                        Me.Focus()
                    End If
                Else
                    MessageBox.Show("No record")
                End If
            Else
                MessageBox.Show("No record")
            End If
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the vendor form modally, with this form dimmed to 10% opacity, then reloads cboCrAc so
    ''' vendors added there appear in the list.
    ''' </summary>
    Private Sub lblVendor_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblVendor.DoubleClick
        Try
            Me.Opacity = 0.1
            Dim obj As New frmVendor
            obj.ShowDialog()
            obj.Dispose()
            Me.Opacity = 1
            If obs.Count > 0 Then
                Dim intID As Integer

                ' hID is read before the combo's list is replaced. GotoID then returns the
                ' navigator to that same record, so the bound vendor is shown again.
                intID = obs.Current("hID")
                With cboCrAc
                    Dim strQ As String = "select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=36 OR PrimaryLavelID=27) ORDER BY nm"
                    .DataSource = oSQL.openQuery(strQ)
                End With
                With RecNavigator1
                    .GotoID(intID)
                End With
            Else
                ' With no record current, the refreshed list is left with no selection.
                Dim strQ As String
                With cboCrAc
                    strQ = "select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=36 OR PrimaryLavelID=27) ORDER BY nm"
                    .DataSource = oSQL.openQuery(strQ)
                    .SelectedIndex = -1
                End With
            End If
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the current journalGUID, hID and CrAccID to the item dialog. When the dialog closes,
    ''' re-reads the journal totals, recomputes tax, cess, round-off and gross, saves the header
    ''' through EditPurchase and returns to the same journal.
    ''' </summary>
    Private Sub btnOpenDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenDetails.Click
        Try
            If obs.Count > 0 Then
                Dim JournalID As Integer
                ' The journal id is captured before the dialog so GotoID can return to it at the
                ' end.
                JournalID = CInt(obs.Current("hID"))
                Me.Opacity = 0.1
                If oOPTION1.BusinessType = eBusinessTypes.Wholesale Then
                    Dim o As New frmPurRetuTranWholesaleGST
                    ' The dialog title shows the chosen vendor name and the voucher number.
                    o.Text = "Purchase Return :: " & cboCrAc.Text & " :: Bill No :: " & txtVouNum.Text
                    o.myHguid = obs.Current("journalGUID").ToString
                    o.myJournalID = obs.Current("hID")
                    o.myVendorID = obs.Current("CrAccID")
                    o.ShowDialog()
                    o.Dispose()
                Else
                    Dim o As New frmPurRetuTranWholesaleGST
                    o.Text = "Purchase Return :: " & cboCrAc.Text & " :: Bill No :: " & txtVouNum.Text
                    o.myHguid = obs.Current("journalGUID").ToString
                    o.myJournalID = obs.Current("hID")
                    o.myVendorID = obs.Current("CrAccID")
                    o.ShowDialog()
                    o.Dispose()
                End If
                Me.Opacity = 1

                ' Totals are queried again after the dialog, because the item lines may have
                ' changed while it was open.
                obsTotal.DataSource = oSQL.openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))

                If obsTotal.Count > 0 Then
                    Dim d1 As Decimal = 0
                    Dim d As Decimal = 0

                    ' A DBNull total, such as no taxed lines, becomes 0 instead of failing the
                    ' conversion into the box.
                    txtDrAmt.Text = IIf(IsDBNull(obsTotal.Current("TotGross")) = True, 0, obsTotal.Current("TotGross"))
                    txtVAT.Text = IIf(IsDBNull(obsTotal.Current("TotTax")) = True, 0, obsTotal.Current("TotTax"))
                    txtCess.Text = IIf(IsDBNull(obsTotal.Current("TotCess")) = True, 0, obsTotal.Current("TotCess"))

                    ' Example: gross 1000.00, tax 180.00, cess 0, add 25.40 and less -10.00 give d
                    ' = 1195.40. Math.Round gives 1195, so round-off is -0.40 and gross purchase
                    ' is 1195.00. Math.Round uses banker's rounding here, so 1195.50 becomes 1196
                    ' and 1196.50 also becomes 1196.
                    d = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value
                    d1 = Math.Round(d)

                    txtRoundOffAmt.Text = d1 - d
                    txtGrossPurchase.Text = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value
                Else
                    txtDrAmt.Text = 0
                    txtVAT.Text = 0
                    txtCess.Text = 0

                    txtRoundOffAmt.Text = 0.0
                    txtGrossPurchase.Text = txtDrAmt.Value + txtVAT.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value
                End If

                ' Saves the recomputed amounts on the current journal. GotoID then moves the
                ' navigator back to the journal captured before the dialog.
                Call EditPurchase()
                With RecNavigator1
                    .GotoID(JournalID)
                End With
            End If
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' After every move, reloads the details row, the item grid and the totals for the current
    ''' journalGUID. With no record, WHERE 1 = 0 queries return empty tables with the right columns,
    ''' so bound boxes and the grid clear.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then
                obs1.DataSource = oSQL.openQuery("SELECT * FROM journalDetails WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))
                ' Only the grid query names the business connection. The detail and totals queries
                ' use openQuery's default connection.
                DataGridView1.DataSource = oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',totqty AS 'Quantity',billrate AS 'Rate',TaxPercent AS 'Tax',netAmt AS 'Net Amount' from ItemLedger WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), eConnString.BussinessOrData)
                obsTotal.DataSource = oSQL.openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))

            Else
                obs1.DataSource = oSQL.openQuery("SELECT * FROM journalDetails WHERE 1 = 0")
                DataGridView1.DataSource = oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',totqty AS 'Quantity',billrate AS 'Rate',TaxPercent AS 'Tax',netAmt AS 'Net Amount' from ItemLedger WHERE 1 = 0", eConnString.BussinessOrData)
                obsTotal.DataSource = oSQL.openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE 1 = 0 ")
            End If

        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the journalDetails rows matching the condition that GetExpr builds from strhGUID, on
    ''' the business connection.
    ''' </summary>
    Private Sub DeletejournalDetails(ByVal journalguid As String)
        Try
            Dim strT As String = "journalDetails"
            Dim strC As String = oLIB.GetExpr("journalGUID", strhGUID)
            oSQL.Run.DeleteCommand(strT, strC, eConnString.BussinessOrData)
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the add, less and round-off boxes. A positive less amount is negated first, so
    ''' less always subtracts: typing 50 leaves -50. Round-off and gross are then recomputed with
    ''' the same formula as btnOpenDetails, so any typed round-off value is replaced.
    ''' </summary>
    Private Sub txtAddAmt_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddAmt.Validated, txtLessAmt.Validated, txtRoundOffAmt.Validated
        Try

            If txtLessAmt.Value > 0 Then
                txtLessAmt.Text = Decimal.MinusOne * txtLessAmt.Value
            End If

            Dim d As Decimal = 0
            Dim d1 As Decimal = 0

            d = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value
            d1 = Math.Round(d)

            txtRoundOffAmt.Text = d1 - d
            txtGrossPurchase.Text = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub cmdDocuments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDocuments.Click

    End Sub

    ''' <summary>
    ''' Opens a list browser over journal headers joined to their credit account names. It uses the
    ''' navigator's current filter, so a vendor filter set by btnFilter also limits this list.
    ''' Choosing a row with hID above zero moves the navigator there. Nothing happens when the
    ''' browser returns Nothing.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFind.Click

        If LocalUsrRole.FindSalesReturn = False Then
            MessageBox.Show("You are not authorised to find sales return")
            Exit Sub
        End If

        Try

            ZENVAREX.Dialogs.ListBrow.WindowSize = New Size(800, 500)
            ' Six captions match the six selected columns. The ID column is width 0, so hID stays
            ' available as the key without being visible. The is_memo column is shown under
            ' "Pending".
            ZENVAREX.Dialogs.ListBrow.CaptionList = "Date,Voucher,Name,Pending,Remarks,ID"
            ZENVAREX.Dialogs.ListBrow.WidthList = "100,100,300,60,230,0"
            ZENVAREX.Dialogs.ListBrow.CloseSupportForFilteredBlank = True
            ZENVAREX.Dialogs.ListBrow.BinarySearch = True
            Dim strS As String = "SELECT journal_dt,voucher_id,dbo.acclist.nm as CrAccNm,is_memo,journal_remarks,journal.hID FROM journal LEFT OUTER JOIN  dbo.acclist ON dbo.journal.CrAccID = acclist.hID WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY journal_dt"
            Dim strK As String = "hID"
            ' The browser's search field is the account name.
            Dim strF As String = "CrAccNm"
            Dim strT As String = "Purchase Return List"
            Dim o As Object = ZENVAREX.Dialogs.ListBrow.Show(strS, strK, strF, strT)
            If Not o Is Nothing Then
                If o > 0 Then
                    With RecNavigator1
                        .GotoID(o)
                    End With
                End If
            End If
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Same list as btnFind, but opened by a right click and searched on voucher_id. It does not
    ''' make the permission check.
    ''' </summary>
    Private Sub btnFind_MouseDown(sender As Object, e As MouseEventArgs) Handles btnFind.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ZENVAREX.Dialogs.ListBrow.WindowSize = New Size(800, 500)
            ZENVAREX.Dialogs.ListBrow.CaptionList = "Date,Voucher,Name,Pending,Remarks,ID"
            ZENVAREX.Dialogs.ListBrow.WidthList = "100,100,300,60,230,0"
            ZENVAREX.Dialogs.ListBrow.CloseSupportForFilteredBlank = True
            ZENVAREX.Dialogs.ListBrow.BinarySearch = True
            Dim strS As String = "SELECT journal_dt,voucher_id,dbo.acclist.nm as CrAccNm,is_memo,journal_remarks,journal.hID FROM journal LEFT OUTER JOIN  dbo.acclist ON dbo.journal.CrAccID = acclist.hID WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY journal_dt"
            Dim strK As String = "hID"
            Dim strF As String = "voucher_id"
            Dim strT As String = "Purchase Return List by Voucher No"
            Dim o As Object = ZENVAREX.Dialogs.ListBrow.Show(strS, strK, strF, strT)
            If o > 0 Then
                With RecNavigator1
                    .GotoID(o)
                End With
            End If
        End If
    End Sub


    Private Sub EditPurchase()
        Try
            Dim oPara As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection
            Dim pPara As SqlClient.SqlParameter
            Dim pPara1 As SqlClient.SqlParameter

            ' Here the long-date text goes in a parameter typed DateTime.
            pPara = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.DateTime, dtJournalDt.Value.ToLongDateString)
            pPara1 = oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.VarChar, txtVouNum.Text)

            Dim pPara2 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "PurchaseReturn")

            Dim pPara16 As SqlClient.SqlParameter
            pPara16 = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString)

            Dim pPara10 As SqlClient.SqlParameter
            pPara10 = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 30)

            Dim pPara13 As SqlClient.SqlParameter
            pPara13 = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue.ToString)

            Dim pPara24 As SqlClient.SqlParameter
            pPara24 = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Text)

            Dim pPara25 As SqlClient.SqlParameter
            pPara25 = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0)

            Dim pPara26 As SqlClient.SqlParameter
            pPara26 = oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "PurchaseReturn")

            Dim pPara28 As SqlClient.SqlParameter
            pPara28 = oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.Char, txtAddDescription.Text.ToString.Trim)

            Dim pPara29 As SqlClient.SqlParameter
            pPara29 = oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.Char, txtLessDescription.Text.ToString.Trim)

            Dim objPara1 As SqlClient.SqlParameter
            objPara1 = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString)

            Dim objPara2 As SqlClient.SqlParameter
            objPara2 = oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, CStr(txtAddAmt.Value.ToString))

            Dim objPara3 As SqlClient.SqlParameter
            objPara3 = oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, CStr(txtLessAmt.Value.ToString))

            Dim objPara4 As SqlClient.SqlParameter
            objPara4 = oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, CStr(txtRoundOffAmt.Value.ToString))

            Dim objPara5 As SqlClient.SqlParameter
            objPara5 = oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, txtVAT.Text)

            Dim objPara6 As SqlClient.SqlParameter
            objPara6 = oSQL.Paramertic.MkParam("@ID1", SqlDbType.Int, 0)

            Dim objPara7 As SqlClient.SqlParameter
            objPara7 = oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, "")

            Dim objPara8 As SqlClient.SqlParameter
            objPara8 = oSQL.Paramertic.MkParam("@T11", SqlDbType.VarChar, "")

            Dim objPara9 As SqlClient.SqlParameter
            objPara9 = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, cboMemo.SelectedIndex)

            Dim objPara10 As SqlClient.SqlParameter
            objPara10 = oSQL.Paramertic.MkParam("@AdjDescription", SqlDbType.VarChar, "")

            Dim objPara11 As SqlClient.SqlParameter
            objPara11 = oSQL.Paramertic.MkParam("@AdjAmt", SqlDbType.Decimal, 0)

            Dim objPara12 As SqlClient.SqlParameter
            objPara12 = oSQL.Paramertic.MkParam("@AdjReferance", SqlDbType.Char, "")

            Dim objPara17 As SqlClient.SqlParameter
            objPara17 = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCess.Value.ToString)

            ' The current header's journalGUID identifies which voucher the procedure updates. It
            ' is appended between CessAmt and T2.
            Dim objPara222 As SqlClient.SqlParameter
            objPara222 = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, obs.Current("journalGUID").ToString)

            Dim objPara13 As SqlClient.SqlParameter
            objPara13 = oSQL.Paramertic.MkParam("@T2", SqlDbType.VarChar, "")

            Dim objPara14 As SqlClient.SqlParameter
            objPara14 = oSQL.Paramertic.MkParam("@T3", SqlDbType.VarChar, "")

            Dim objPara18 As SqlClient.SqlParameter
            objPara18 = oSQL.Paramertic.MkParam("@D2", SqlDbType.NVarChar, Nothing)

            Dim objPara19 As SqlClient.SqlParameter
            objPara19 = oSQL.Paramertic.MkParam("@N2", SqlDbType.Decimal, 0)

            Dim objPara20 As SqlClient.SqlParameter
            objPara20 = oSQL.Paramertic.MkParam("@ID2", SqlDbType.Int, 0)

            Dim objPara21 As SqlClient.SqlParameter
            objPara21 = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0)

            oPara.Add(pPara)
            oPara.Add(pPara1)
            oPara.Add(pPara2)
            oPara.Add(pPara16)
            oPara.Add(pPara10)
            oPara.Add(pPara13)
            oPara.Add(pPara24)
            oPara.Add(pPara25)
            oPara.Add(pPara26)
            oPara.Add(pPara28)
            oPara.Add(pPara29)
            oPara.Add(objPara1)
            oPara.Add(objPara2)
            oPara.Add(objPara3)
            oPara.Add(objPara4)
            oPara.Add(objPara5)

            oPara.Add(objPara6)
            oPara.Add(objPara7)
            oPara.Add(objPara8)
            oPara.Add(objPara9)
            oPara.Add(objPara10)
            oPara.Add(objPara11)
            oPara.Add(objPara12)
            oPara.Add(objPara17)
            oPara.Add(objPara222)
            oPara.Add(objPara13)
            oPara.Add(objPara14)
            oPara.Add(objPara18)
            oPara.Add(objPara19)
            oPara.Add(objPara20)
            oPara.Add(objPara21)

            Call oSQL.Paramertic.RunStored("usp_EditPurchaseSale", eConnString.BussinessOrData, oPara)

            If CType(oPara(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(oPara(2).Value.ToString)
            End If
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Leaving the memo combo moves focus to the Edit button.
    ''' </summary>
    Private Sub cboMemo_LostFocus(sender As Object, e As EventArgs) Handles cboMemo.LostFocus
        btnEdit.Select()
    End Sub


    ''' <summary>
    ''' Double-clicking the label enables the memo combo only in add or edit mode, and disables it
    ''' otherwise.
    ''' </summary>
    Private Sub lblFinalised_DoubleClick(sender As Object, e As EventArgs) Handles lblFinalised.DoubleClick
        If oAEM1.addmode = True Then
            cboMemo.Enabled = True
        ElseIf oAEM1.editmode = True Then
            cboMemo.Enabled = True
        Else
            cboMemo.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Toggles a vendor filter on the navigator, and the button caption records which state is
    ''' active. Each branch re-runs SetPARENT, so obs reloads under the new filter. Both filters
    ''' keep the three base conditions that match the values the save routines write.
    ''' </summary>
    Private Sub btnFilter_Click(sender As Object, e As EventArgs) Handles btnFilter.Click
        If btnFilter.Text = "Filter" Then
            btnFilter.Text = "Remove Filter"

            With RecNavigator1
                ' The selected account id is appended as text. A vendor with hID 12 gives "... AND
                ' CrAccID=12", which limits the navigator and both find lists to that vendor.
                .TableParent.Filter = "dr_side=0 AND entryScreen='PurchaseReturn' AND EntryType='PurchaseReturn' AND CrAccID=" & cboCrAc.SelectedValue.ToString

                .SetPARENT(obs, "journal", "hID")
            End With
        Else
            btnFilter.Text = "Filter"

            With RecNavigator1
                .TableParent.Filter = "dr_side=0 AND entryScreen='PurchaseReturn' AND EntryType='PurchaseReturn'"

                .SetPARENT(obs, "journal", "hID")
            End With
        End If
    End Sub
End Class
End Namespace
