' Sets up and guards the wholesale medicine purchase entry form. At DE it fills the vendor and
' transporter lists, sets amount precision, and binds the header, charge and total controls to the
' obs, obs1 and obsTotal sources. At Load it points the record navigator at purchase journal rows
' and lays out the item grid. The oAEM1 events then run the add, edit, delete and save cycle: each
' Before handler can stop the step by setting e.Cancel, and OnAddSave writes the header through
' one stored procedure. BeforeEdit records the vendor so that BeforeSave can later compare against
' it.
Imports HisabSys
Imports HisabSys.BusinessData
Imports HisabSys.DataMaster
Imports HisabSys.SystemData.Master
Imports HisabGST.HisabError

Namespace HisabGST
Partial Public Class frmPurchaseMedicineWholesale
    Inherits HisabSys.oFormBase
#Region "xLayoutMgnt"
    ''' <summary>
    ''' Fills lists, sets precision and binds the controls, then refreshes the navigator. Any
    ''' exception is passed to clsCommon.ShowError instead of escaping, so a failed query leaves the
    ''' form open with some controls unfilled.
    ''' </summary>
    Private Sub frmPurchaseMedicineWholesale_DE() Handles Me.DE

        Try


            ' Esc is routed to the exit button, and CancelByEsc below also lets oAEM1 treat Esc as
            ' cancel.
            Me.CancelButton = Me.btnExit
            '////////////////////////////////////////////////
            'warining tagged btn tag is resorsed in oAEM class
            '///////////////////////////////////////////////
            With Me.oAEM1
                .setTagInvert(Me.btnFind)
                .setTagInvert(Me.btnPrint)
                .setTagInvert(Me.btnOpenDetails)
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, Me.btnAdd, Me.btnEdit, Me.btnDelete, Me.btnExit)
                .CancelByEsc = True
                .setTagInvert(Me.btnLedger)
                .setTagInvert(Me.btnCashbook)
                .setTagInvert(Me.CButton1)
            End With
            With Me.cboCrAc
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' The vendor list holds active accounts with is_ledger below 2 under group ids 36
                ' and 27. When SundryListType is on, group 35 is added as well, so this option
                ' decides how wide the supplier list is.
                If oOPTION1.SundryListType = True Then
                    .DataSource = oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=36 OR PrimaryLavelID=27) ORDER BY nm")
                Else
                    .DataSource = oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=36 OR PrimaryLavelID=27) ORDER BY nm")
                End If
                ' Setting DataSource makes the combo select its first row. Resetting the index to
                ' -1 leaves no vendor chosen, and BeforeSave depends on that to catch a missing
                ' vendor.
                .SelectedIndex = -1
            End With
            With Me.cboTransport
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' The transporter list uses the same active-account rule but only group 67. It
                ' feeds ID2, which OnAddSave sends as 0 when nothing is chosen.
                .DataSource = oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND PrimaryLavelID=67 ORDER BY nm")
                .SelectedIndex = -1
            End With
            ' All five amount boxes take their decimal places from the same option, so they enter
            ' amounts with one common precision.
            Me.txtDrAmt.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
            Me.txtAddAmt.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
            Me.txtLessAmt.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
            Me.txtRoundOffAmt.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
            Me.txtGrossPurchase.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
            ' Header fields bind to obs, the journal row the navigator moves through. The vendor
            ' binds by SelectedValue, so the stored CrAccID, not the displayed name, drives the
            ' combo.
            Me.dtJournalDt.SetBind(Me.obs, "journal_dt")
            Me.txtVouNum.SetBind(Me.obs, "voucher_id")
            Me.txtDrAmt.SetBind(Me.obs, "dr_amt")
            Me.cboCrAc.SetBind(Me.obs, "CrAccID", "SelectedValue")
            Me.txtNarration.SetBind(Me.obs, "journal_remarks")
            ' The add and less charges, round-off and gross total bind to obs1, and the cess and
            ' tax totals bind to obsTotal. OnAddSave reads these controls' values directly when it
            ' builds its parameters.
            Me.txtAddDescription.SetBind(Me.obs1, "AddDescription")
            Me.txtAddAmt.SetBind(Me.obs1, "AddAmt")
            Me.txtLessDescription.SetBind(Me.obs1, "LessDescription")
            Me.txtLessAmt.SetBind(Me.obs1, "LessAmt")
            Me.txtRoundOffAmt.SetBind(Me.obs1, "RoundOffAmt")
            Me.txtGrossPurchase.SetBind(Me.obs1, "GrossAmt")
            Me.txtCess.SetBind(Me.obsTotal, "TotCess")
            Me.txtAddlCess.SetBind(Me.obsTotal, "TotAddlCess")
            Me.txtVAT.SetBind(Me.obsTotal, "TotTax")

            ' Transport details map to the columns D2, T2, T3, N2 and ID2 of obs1, which carry the
            ' same names as the parameters OnAddSave sends.
            Me.dtTransportDate.SetBind(Me.obs1, "D2")
            Me.txtLRNo.SetBind(Me.obs1, "T2")
            Me.txtDocThru.SetBind(Me.obs1, "T3")
            Me.txtPKG.SetBind(Me.obs1, "N2")
            Me.cboTransport.SetBind(Me.obs1, "ID2")
            Me.txttcs.SetBind(Me.obs1, "TCSamount")
            ' The refresh runs last, after every binding exists, so the current record reaches all
            ' the bound controls.
            Me.RecNavigator1.DeRefresh()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Configures the navigator and the item grid. Errors are reported instead of stopping the form
    ''' from opening.
    ''' </summary>
    Private Sub frmPurchaseMedicineWholesale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SplashScreenManager1.ShowWaitForm()
            With Me.RecNavigator1
                .SetConnString()
                ' The filter matches the dr_side, entryScreen and EntryType values that OnAddSave
                ' writes, so only rows saved from this purchase screen are browsed.
                .TableParent.Filter = "dr_side=1 AND entryScreen='Purchase' AND EntryType='Purchase'"
                ' obs becomes the parent binding over journal, keyed by hID. It is the source that
                ' the DE bindings and the delete and edit checks read.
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
                ' Captions and widths are comma lists in column order. Their twelve entries must
                ' stay in step with the twelve columns of the empty grid query in OnAddEdit and
                ' with the position-based formats below.
                .CaptionList = "Item, Batch, Qty, Free,Tot Qty,Unit,MRP, Rate, Tax%,I. Dis%,T. Dis%,Amount"
                .WidthList = "210,100,65,50,80,80,70,70,55,65,65,92"
            End With
            With DataGridView1.ColHeades
                .ApplyCustom = True
                .FillColor.FillColor = Color.Pink
                .FillColor.FillColorA = Color.DarkGreen
                .FillColor.FillColorB = Color.Yellow
                .FillColor.FillColorC = Color.Firebrick
            End With
            DataGridView1.Font = New System.Drawing.Font(DataGridView1.Font.FontFamily, 12)
            DataGridView1.ColHeades.HeadersHeight = 20
            ' Formats are set by position. Qty, Free and Tot Qty (2 to 4) and T. Dis% (10) show
            ' one decimal; MRP, Rate, I. Dis% and Amount (6, 7, 9, 11) show two; Tax% (8) shows
            ' three. For example, a rate of 12.5 shows as 12.50 and a tax of 5 as 5.000. Inserting
            ' a column ahead of these shifts every format.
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
            clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Cancels the add before entry starts when the role lacks the AddPurchase permission.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        If LocalUsrRole.AddPurchase = False Then
            MessageBox.Show("You are not authorised to add purchase")
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Checks the delete permission first, outside the Try, and then refuses to delete while item
    ''' lines still refer to this journal.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        If LocalUsrRole.DeletePurchase = False Then
            MessageBox.Show("You are not authorised to delete purchase")
            e.Cancel = True
            Return
        End If
        Dim ItemCount As Integer
        Try
            If obs.Count > 0 Then
                ' The current row's journalGUID is quoted by oLIB.Strings.ToSave and counted in
                ' ItemTran on the business connection. One or more item rows cancels the delete.
                ItemCount = oSQL.Run.GetValue("SELECT COUNT(journalGUID) FROM ItemTran WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), eConnString.BussinessOrData)
                If ItemCount > 0 Then
                    oLIB.Msg.Show("Transaction present purchase delete not possible", Text, oLIB.Msg.eMsgBtns.Ok, oLIB.Msg.eMsgIcon.StopIcon)
                    e.Cancel = True
                    Exit Sub
                End If

            Else
                ' An empty navigator has no record to delete, so the event is cancelled with a
                ' notice.
                MessageBox.Show("No record")
                e.Cancel = True
            End If
        Catch ex As Exception
            ' On a query error only the message is shown, and this path does not set e.Cancel.
            clsCommon.ShowError(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Only add mode needs setup here, because edit mode keeps the values already loaded from the
    ''' current record.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            ''/////////////////////////////////////////
            ' ''addmode
            ''/////////////////////////////////////////
            If oAEM1.addmode Then
                ' Default_dt is clamped into the company year. Inside the range it is used as is,
                ' before the opening date it becomes the opening date, and after the closing date
                ' it becomes the closing date. For example, a default ten days before the opening
                ' date yields the opening date. The bill date below uses the same rule.
                If Default_dt >= Options.Company.OpeningDt And Default_dt <= Options.Company.ClosingDt Then
                    Me.dtTransportDate.Value = Default_dt
                ElseIf Default_dt < Options.Company.OpeningDt Then
                    Me.dtTransportDate.Value = Options.Company.OpeningDt
                ElseIf Default_dt > Options.Company.ClosingDt Then
                    Me.dtTransportDate.Value = Options.Company.ClosingDt
                End If
                Me.cboTransport.SelectedIndex = -1
                ' WHERE 1 = 0 returns the column layout with no rows. This clears the previous
                ' bill's items from the grid for the new entry.
                Me.DataGridView1.DataSource = oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',qty AS qty,freeqty AS free,totqty AS 'Tot Qty',UnitSymbol,mrpall AS MRP,billRate AS 'Rate',taxPercent AS 'Tax%',idiscPercent,TradeDiscPercent,netAmt AS 'Net Amount' from ItemLedgerForSalePurchaseGrid WHERE 1 = 0", eConnString.BussinessOrData)
                If Default_dt >= Options.Company.OpeningDt And Default_dt <= Options.Company.ClosingDt Then
                    Me.dtJournalDt.Value = Default_dt
                ElseIf Default_dt < Options.Company.OpeningDt Then
                    Me.dtJournalDt.Value = Options.Company.OpeningDt
                ElseIf Default_dt > Options.Company.ClosingDt Then
                    Me.dtJournalDt.Value = Options.Company.ClosingDt
                End If


                ' The vendor is left unselected so that the user must choose one.
                Me.cboCrAc.SelectedIndex = -1
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Checks run in order and stop at the first failure, moving focus to the control at fault.
    ''' e.Cancel = True then keeps oAEM1 from saving.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Dim ok As Boolean
        Dim iCount As Integer
        Try
            ok = False
            ' A blank bill number and a missing vendor return at once, because the duplicate query
            ' below needs both values.
            If Me.txtVouNum.Text.Length = 0 Then
                oLIB.Msg.Show("Blank bill no", Me.Text, oLIB.Msg.eMsgBtns.Ok, oLIB.Msg.eMsgIcon.StopIcon)
                ok = False
                Me.txtVouNum.Focus()
                e.Cancel = True
                Return
            End If
            If Me.cboCrAc.SelectedIndex < 0 Then
                oLIB.Msg.Show("No Vendor Selected", Me.Text, oLIB.Msg.eMsgBtns.Ok, oLIB.Msg.eMsgIcon.StopIcon)
                ok = False
                Me.cboCrAc.Focus()
                e.Cancel = True
                Return
            End If
            ' Counts purchase journal rows with this bill number for this vendor, so the same
            ' number may repeat across different vendors.
            iCount = oSQL.Run.GetCount("journal", "voucher_id",
                        eConnString.BussinessOrData,
                         "voucher_id= " & oLIB.Strings.ToSave(Me.txtVouNum.Text) & "AND dr_side=1 AND EntryType='Purchase' AND CrAccID = " & Me.cboCrAc.SelectedValue.ToString)
            ' The allowed count depends on the mode. When adding, any match is a duplicate. When
            ' editing, the record itself can be one match, so a count of 2 or more is a duplicate,
            ' and a count of exactly 1 passes only if the vendor is unchanged. For example, moving
            ' bill 101 from vendor A to vendor B, when B already has a bill 101, gives a count of
            ' 1 with a changed vendor, so the save is rejected.
            If Me.oAEM1.addmode = True And iCount > 0 Then
                oLIB.Msg.Show("Duplicate bill no", Me.Text, oLIB.Msg.eMsgBtns.Ok, oLIB.Msg.eMsgIcon.StopIcon)
                ok = False
                Me.txtVouNum.Focus()
            ElseIf Me.oAEM1.editmode = True And Me.oAEM1.addmode = False And iCount > 1 Then
                oLIB.Msg.Show("Duplicate bill no", Me.Text, oLIB.Msg.eMsgBtns.Ok, oLIB.Msg.eMsgIcon.StopIcon)
                ok = False
                Me.txtVouNum.Focus()
            ElseIf Me.oAEM1.editmode = True And Me.oAEM1.addmode = False And iCount = 1 _
                    And Me.VendorBeforeEdit <> Me.cboCrAc.SelectedValue Then
                oLIB.Msg.Show("Duplicate bill no", Me.Text, oLIB.Msg.eMsgBtns.Ok, oLIB.Msg.eMsgIcon.StopIcon)
                ok = False
                Me.txtVouNum.Focus()
            ElseIf dtJournalDt.Value < Options.Company.OpeningDt Or dtJournalDt.Value > Options.Company.ClosingDt Then
                oLIB.Msg.Show("Date beyond date", Me.Text, oLIB.Msg.eMsgBtns.Ok, oLIB.Msg.eMsgIcon.StopIcon)
                ok = False
                dtJournalDt.Focus()
            ElseIf Me.cboCrAc.SelectedIndex = -1 Then
                oLIB.Msg.Show("Choose Vendor", Me.Text, oLIB.Msg.eMsgBtns.Ok, oLIB.Msg.eMsgIcon.StopIcon)
                ok = False
                Me.cboCrAc.Focus()
            Else
                ok = True
            End If
            ' ok is True only when every check passed, so any failure cancels the save.
            e.Cancel = Not ok
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs once BeforeSave has accepted the entry. It builds the header parameters from the
    ''' controls and sends them to usp_AddPurchaseSale.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            Dim paramList As List(Of System.Data.SqlClient.SqlParameter)
            ' paramList starts from what MkParam3Collection(100) returns. After the run, entry 0
            ' is read as a success flag and entry 2 as a message, so the header parameters are
            ' appended after those leading entries.
            paramList = oSQL.Paramertic.MkParam3Collection(100)
            ' The date is sent as a long date string. The amounts below are sent as the text of
            ' each control's Value, and the conversion is left to the declared parameter type.
            Dim pJournalDt As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, Me.dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim pVoucherId As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.VarChar, Me.txtVouNum.Text.ToString.Trim, ParameterDirection.Input)
            Dim pEntryType As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@EntryType", SqlDbType.NVarChar, "Purchase", ParameterDirection.Input)
            Dim pRemarks As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, Me.txtNarration.Text.ToString, ParameterDirection.Input)
            ' The debit account is a fixed id, and the vendor chosen in cboCrAc is the credit
            ' side. dr_side 1 and the 'Purchase' values are the ones the navigator filter and the
            ' duplicate check look for.
            Dim pDrAccID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 30, ParameterDirection.Input)
            Dim pCrAccID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, Me.cboCrAc.SelectedValue, ParameterDirection.Input)
            Dim pDrAmt As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, Me.txtDrAmt.Text, ParameterDirection.Input)
            Dim pDrSide As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            Dim pEntryScreen As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "Purchase", ParameterDirection.Input)
            Dim pIsPrinted As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@isprinted", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim pAddDescription As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.Char, Me.txtAddDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim pLessDescription As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.Char, Me.txtLessDescription.Text.ToString.Trim, ParameterDirection.Input)
            ' The creating user comes from oLIB.update_by.
            Dim pCreateUser As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
            Dim pAddAmt As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, Me.txtAddAmt.Value.ToString, ParameterDirection.Input)
            Dim pLessAmt As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, Me.txtLessAmt.Value.ToString, ParameterDirection.Input)
            Dim pRoundOffAmt As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, Me.txtRoundOffAmt.Value.ToString, ParameterDirection.Input)
            Dim pTaxAmt As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, Me.txtVAT.Value.ToString, ParameterDirection.Input)
            ' ID1, T1, T11, is_memo, ID3 and the adjustment fields are always sent as zero or
            ' empty, since this screen has no inputs for them.
            Dim pID1 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ID1", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim pT1 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim pT11 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T11", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim pIsMemo As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim pAdjDescription As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AdjDescription", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim pAdjAmt As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AdjAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim pAdjReferance As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AdjReferance", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim pCessAmt As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, Me.txtCess.Value.ToString, ParameterDirection.Input)
            Dim pT2 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T2", SqlDbType.VarChar, Me.txtLRNo.Text, ParameterDirection.Input)
            Dim pT3 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T3", SqlDbType.VarChar, Me.txtDocThru.Text, ParameterDirection.Input)


            Dim pD2 As Object
            ' An empty transport date is sent as a SQL null rather than a date.
            If Me.dtTransportDate.IsEmpty = True Then
                pD2 = oSQL.Paramertic.MkParam("@D2", SqlDbType.Date, System.Data.SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                pD2 = oSQL.Paramertic.MkParam("@D2", SqlDbType.Date, Me.dtTransportDate.Value.ToLongDateString, ParameterDirection.Input)
            End If

            Dim pN2 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@N2", SqlDbType.Decimal, Me.txtPKG.Value.ToString, ParameterDirection.Input)
            Dim pID2 As Object
            ' With no transporter chosen, 0 is sent instead of a combo value.
            If Me.cboTransport.SelectedIndex < 0 Then
                pID2 = oSQL.Paramertic.MkParam("@ID2", SqlDbType.Int, 0, ParameterDirection.Input)
            Else
                pID2 = oSQL.Paramertic.MkParam("@ID2", SqlDbType.Int, Me.cboTransport.SelectedValue, ParameterDirection.Input)
            End If

            Dim pTCSamount As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TCSamount", SqlDbType.Decimal, Me.txttcs.Value.ToString, ParameterDirection.Input)
            Dim pID3 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim pAddlCessAmt As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, Me.txtAddlCess.Value.ToString, ParameterDirection.Input)


            ' Parameters are appended in a fixed order after the leading entries. The reads of
            ' entries 0 and 2 below rely on nothing being placed ahead of them.
            paramList.Add(pJournalDt)
            paramList.Add(pVoucherId)
            paramList.Add(pEntryType)
            paramList.Add(pRemarks)
            paramList.Add(pDrAccID)
            paramList.Add(pCrAccID)
            paramList.Add(pDrAmt)
            paramList.Add(pDrSide)
            paramList.Add(pEntryScreen)
            paramList.Add(pIsPrinted)
            paramList.Add(pAddDescription)
            paramList.Add(pLessDescription)
            paramList.Add(pCreateUser)
            paramList.Add(pAddAmt)
            paramList.Add(pLessAmt)
            paramList.Add(pRoundOffAmt)
            paramList.Add(pTaxAmt)
            paramList.Add(pID1)
            paramList.Add(pT1)
            paramList.Add(pT11)
            paramList.Add(pIsMemo)
            paramList.Add(pAdjDescription)
            paramList.Add(pAdjAmt)
            paramList.Add(pAdjReferance)
            paramList.Add(pCessAmt)
            paramList.Add(pT2)
            paramList.Add(pT3)
            paramList.Add(pD2)
            paramList.Add(pN2)
            paramList.Add(pID2)
            paramList.Add(pTCSamount)
            paramList.Add(pID3)
            paramList.Add(pAddlCessAmt)

            oSQL.Paramertic.RunStored("usp_AddPurchaseSale", eConnString.BussinessOrData, paramList)
            ' When entry 0 comes back false, the text in entry 2 is shown. Either way, focus then
            ' moves on.
            If CType(paramList(0).SqlValue, System.Data.SqlTypes.SqlBoolean) = System.Data.SqlTypes.SqlBoolean.False Then
                MessageBox.Show(paramList(2).Value.ToString)
            End If
            ' After the save, focus moves to the details button.
            Me.btnOpenDetails.Select()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Cancels the edit when the role lacks the EditPurchase permission, before anything else runs.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        If LocalUsrRole.EditPurchase = False Then
            MessageBox.Show("You are not authorised to edit purchase")
            e.Cancel = True
            Return
        End If
        ' Captured before editing starts so that BeforeSave can tell whether the vendor changed.
        ' It is read before the empty-record check, so with no record it holds whatever the combo
        ' currently shows.
        VendorBeforeEdit = Me.cboCrAc.SelectedValue
        Try
            ' With no current record there is nothing to edit, so the event is cancelled with a
            ' notice.
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
