' Drives a jute purchase voucher screen that browses, adds, edits, deletes and prints purchase
' journal entries through a shared add/edit/mode controller (oAEM1) and a record navigator. The DE
' handler fills the vendor list and binds the controls: journal header fields go to obs, and extra
' amounts and transport details go to obs1. Load then points the navigator at purchase journals
' and sets up the item grid. The AEM events run in a fixed order: Before* handlers validate and
' may cancel, and On*Save handlers write through stored procedures. After saving,
' EditTojournalDetails is passed the journal GUID, and on edit the vendors' bill-wise dues are
' rebuilt.
Imports HisabSys
Imports HisabSys.DataMaster
Imports System.Data.SqlTypes


Namespace HisabGST
Partial Public Class frmPurchaseJute
    Inherits HisabSys.oFormBase





#Region "Page Load/DE"

    ''' <summary>
    ''' Runs the one-time screen setup: it configures the mode controller, loads the credit account
    ''' list and binds every data control before the navigator first refreshes.
    ''' </summary>
    Private Sub frmPurchaseJute_DE() Handles Me.DE

        Try

            Me.CancelButton = Me.btnExit

            With Me.oAEM1
                ' Each control passed to setTagInvert is handed to the controller alongside the
                ' Add/Edit/Delete/Exit buttons given to setNutralMode below.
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
                ' The vendor list always takes active accounts with is_ledger below 2 at levels
                ' 36, 27 and 22. Level 35 is added only when the SundryListType option is on. The
                ' same two queries are repeated in lblVendor_DoubleClick, so keep them in step.
                If ModuleMain1.oOPTION1.SundryListType = True Then
                    .DataSource = oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=36 OR PrimaryLavelID=27 OR PrimaryLavelID=22) ORDER BY nm")
                Else
                    .DataSource = oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=36 OR PrimaryLavelID=27 OR PrimaryLavelID=22) ORDER BY nm")
                End If


                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' Starts with no vendor shown instead of the first account in the sorted list.
                .SelectedIndex = -1
            End With


            Me.dtJournalDt.SetBind(Me.obs, "journal_dt")
            Me.txtVouNum.SetBind(Me.obs, "voucher_id")
            Me.txtDrAmt.SetBind(Me.obs, "dr_amt")
            ' Binds through SelectedValue, so CrAccID holds the account's hID rather than its
            ' displayed name.
            Me.cboCrAc.SetBind(Me.obs, "CrAccID", "SelectedValue")
            Me.txtNarration.SetBind(Me.obs, "journal_remarks")

            ' These fields bind to obs1 rather than obs, so they follow a second source. The
            ' generic columns T2–T8 and D1–D3 hold broker, depot, memo, challan, ruka, lorry and
            ' way bill values.
            Me.txtAddDescription.SetBind(Me.obs1, "AddDescription")
            Me.txtAddAmt.SetBind(Me.obs1, "AddAmt")
            Me.txtLessDescription.SetBind(Me.obs1, "LessDescription")
            Me.txtLessAmt.SetBind(Me.obs1, "LessAmt")
            Me.txtRoundOffAmt.SetBind(Me.obs1, "RoundOffAmt")
            Me.txtGrossPurchase.SetBind(Me.obs1, "GrossAmt")

            Me.txtBroker.SetBind(Me.obs1, "T2")
            Me.txtExDepo.SetBind(Me.obs1, "T3")
            Me.txtMRno.SetBind(Me.obs1, "T4")
            Me.txtChallanNo.SetBind(Me.obs1, "T5")
            Me.txtRukaNo.SetBind(Me.obs1, "T6")
            Me.txtLorryNo.SetBind(Me.obs1, "T7")
            Me.txtWayBillNo.SetBind(Me.obs1, "T8")
            Me.dtMrDt.SetBind(Me.obs1, "D1")
            Me.dtChallanDt.SetBind(Me.obs1, "D2")
            Me.dtRukaDt.SetBind(Me.obs1, "D3")

            ' Refreshed last so the first record is shown only after every binding above exists.
            Me.RecNavigator1.DeRefresh()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub frmPurchaseJute_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            Me.SplashScreenManager1.ShowWaitForm()

            With Me.RecNavigator1
                .SetConnString()
                ' Shows only journal rows with dr_side=1, entryScreen 'Purchase' and EntryType
                ' 'Purchase'. OnAddSave writes dr_side 1 and entryType 'Purchase', which keeps new
                ' vouchers inside this filter.
                .TableParent.Filter = "dr_side=1 AND entryScreen='Purchase' AND EntryType='Purchase'"
                ' Links obs to the journal table keyed on hID. The navigator's GotoID and the
                ' print filter both rely on that key.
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
                ' The caption and width lists follow the six column aliases in the grid query of
                ' oAEM1_OnAddEdit, in the same order.
                .CaptionList = "Item, Batch, Quantity, Rate, Tax, Net Amount"
                .WidthList = "420,100,100,130,100,150"
            End With

            With Me.DataGridView1.ColHeades

                .ApplyCustom = True
                With .FillColor
                    .FillColor = System.Drawing.Color.Pink
                    .FillColorA = System.Drawing.Color.DarkGreen
                    .FillColorB = System.Drawing.Color.Yellow
                    .FillColorC = System.Drawing.Color.Firebrick
                End With

            End With


            Me.DataGridView1.Font = New Font(Me.DataGridView1.Font.FontFamily, 12)

            Me.DataGridView1.ColHeades.HeadersHeight = 30
            ' Indexes 2 to 5 are Quantity, Rate, Tax and Net Amount, given two-decimal number
            ' format. Item and Batch stay unformatted.
            Me.DataGridView1.Columns(2).DefaultCellStyle.Format = "n2"
            Me.DataGridView1.Columns(3).DefaultCellStyle.Format = "n2"
            Me.DataGridView1.Columns(4).DefaultCellStyle.Format = "n2"
            Me.DataGridView1.Columns(5).DefaultCellStyle.Format = "n2"

        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


#End Region ' Page Load/DE

#Region "AEM"

#Region "Opening Code"

#End Region

#Region "Add/Edit/Delete"

    ''' <summary>
    ''' Blocks deletion while stock rows in ItemTran still point at this journal's GUID. With an
    ''' empty record set there is nothing to delete, so the handler cancels as well.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        Try
            If Me.obs.Count > 0 Then
                ' The GUID is appended to the SQL text after ToSave instead of being passed as a
                ' parameter. The count decides whether the cancel below happens.
                Dim isT As Integer = oSQL.Run.GetValue("SELECT COUNT(journalGUID) FROM ItemTran WHERE journalGUID = " & Me.obs.Current("journalGUID").ToString.ToSave)

                If isT > 0 Then
                    Msg.Show("Transaction present purchase delete not possible", Me.Text, Msg.eMsgBtns.OK)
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

#Region "Add"


    ''' <summary>
    ''' Runs when entering either add or edit mode. Only add mode resets the grid and the date,
    ''' while both modes lock the derived amount fields.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.addmode Then

                ' The WHERE 1 = 0 query returns no rows but keeps the column structure, so a new
                ' voucher starts with an empty grid of the right shape.
                Me.DataGridView1.DataSource = oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',totqty AS 'Quantity',prate AS 'Rate',taxAmt AS 'Tax',netAmt AS 'Net Amount' from ItemLedgerForSalePurchaseGrid WHERE 1 = 0", HisabSys.eConnString.BussinessOrData)


                ' Clamps the default date into the company year. For example, if the default date
                ' falls before OpeningDt, the voucher gets OpeningDt; if it falls after ClosingDt,
                ' it gets ClosingDt.
                If SystemData.Master.Default_dt >= BusinessData.Options.Company.OpeningDt And SystemData.Master.Default_dt <= BusinessData.Options.Company.ClosingDt Then
                    Me.dtJournalDt.Value = SystemData.Master.Default_dt
                ElseIf SystemData.Master.Default_dt < BusinessData.Options.Company.OpeningDt Then
                    Me.dtJournalDt.Value = BusinessData.Options.Company.OpeningDt
                ElseIf SystemData.Master.Default_dt > BusinessData.Options.Company.ClosingDt Then
                    Me.dtJournalDt.Value = BusinessData.Options.Company.ClosingDt
                End If

                Me.cboCrAc.SelectedIndex = -1


            End If

            ' These totals are not typed by the user, so they stay disabled in both modes.
            Me.txtDrAmt.Enabled = False
            Me.txtVAT.Enabled = False
            Me.txtRoundOffAmt.Enabled = False
            Me.txtGrossPurchase.Enabled = False
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Cancels any save whose date lies outside OpeningDt..ClosingDt, with both ends inclusive, and
    ''' puts focus back on the date.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try

            Dim DateOK As Boolean = False

            If (Me.dtJournalDt.Value < BusinessData.Options.Company.OpeningDt Or Me.dtJournalDt.Value > BusinessData.Options.Company.ClosingDt) Then
                Msg.Show("Date beyond date", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)
                DateOK = False
                Me.dtJournalDt.Focus()
            Else
                DateOK = True
            End If
            e.Cancel = Not DateOK

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes a new purchase voucher through usp_AddPurchaseSale. A fresh GUID identifies the
    ''' journal, and that same GUID is then passed to EditTojournalDetails before the field is
    ''' cleared.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            Me.strjournalGUID = GUIDs.GUID
            ' Takes the next PurchaseBill number from VoucherSerial. It is used only as the
            ' voucher id when the voucher number box is left blank.
            Dim WHID As Integer = GenID.GetHelpRowID.Int(HisabSys.eDataBaseTyp.SQLSERVER, "VoucherSerial", "PurchaseBill", eConnString.BussinessOrData)


            Dim sVNo As String

            If Me.txtVouNum.Text.ToString = "" Then
                sVNo = WHID.ToString
            Else
                sVNo = Me.txtVouNum.Text.ToString

            End If

            Dim p = oSQL.Paramertic.MkParam3Collection

            Dim p1 = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, Me.strjournalGUID, ParameterDirection.Input)
            Dim p2 = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.DateTime, Me.dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim p3 = oSQL.Paramertic.MkParam("@voucher_no", SqlDbType.Int, Me.lnVoucherNo.ToString, ParameterDirection.Input)
            Dim p4 = oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.VarChar, sVNo, ParameterDirection.Input)
            Dim p5 = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, Me.txtNarration.Text.ToString, ParameterDirection.Input)
            ' The debit account is fixed at 30 for every purchase, while the credit side is the
            ' vendor chosen in cboCrAc.
            Dim p6 = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 30, ParameterDirection.Input)
            ' SelectedValue.ToString fails when no vendor is chosen, and the Catch below then
            ' reports the error.
            Dim p7 = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, Me.cboCrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim p8 = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, Me.txtDrAmt.Text, ParameterDirection.Input)
            Dim p9 = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            Dim p10 = oSQL.Paramertic.MkParam("@entryType", SqlDbType.Char, "Purchase", ParameterDirection.Input)
            Dim p11 = oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.Char, Me.txtAddDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim p12 = oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.Char, Me.txtLessDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim p13 = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, update_by.ToString, ParameterDirection.Input)
            Dim p14 = oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, Me.txtAddAmt.Value.ToString, ParameterDirection.Input)
            Dim p15 = oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, Me.txtLessAmt.Value.ToString, ParameterDirection.Input)
            Dim p16 = oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, Me.txtRoundOffAmt.Value.ToString, ParameterDirection.Input)
            Dim p17 = oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, Me.txtVAT.Value.ToString, ParameterDirection.Input)

            Dim p18 = oSQL.Paramertic.MkParam("@ID1", SqlDbType.Int, "", ParameterDirection.Input)
            Dim p19 = oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim p20 = oSQL.Paramertic.MkParam("@T11", SqlDbType.VarChar, "", ParameterDirection.Input)

            p.Add(p1) : p.Add(p2) : p.Add(p3) : p.Add(p4) : p.Add(p5) : p.Add(p6) : p.Add(p7) : p.Add(p8) : p.Add(p9) : p.Add(p10) : p.Add(p11) : p.Add(p12)
            p.Add(p13) : p.Add(p14) : p.Add(p15) : p.Add(p16) : p.Add(p17) : p.Add(p18) : p.Add(p19) : p.Add(p20)

            oSQL.Paramertic.RunStored("usp_AddPurchaseSale", p)

            ' The first entry of the collection is read as the procedure's success flag. When it
            ' is false, the third entry's text is shown and the detail step is skipped.
            If CType(p(0).SqlValue, SqlBoolean) = SqlBoolean.False Then
                MessageBox.Show(p(2).Value.ToString)
                Exit Sub
            Else
            End If

            EditTojournalDetails(Me.strjournalGUID)
            Me.strjournalGUID = ""

            Me.btnOpenDetails.Select()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

#End Region 'Add

#Region "Edit"


    ''' <summary>
    ''' Refuses to edit when there are no records. It keeps the vendor as it was before editing so
    ''' OnEditSave can tell whether it changed.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        Try

            If Me.obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
                Exit Sub
            Else

            End If

            Me.lsCrAccid = Me.obs.Current("CrAccID")
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves an edit in three steps: EditPurchase, then EditTojournalDetails for the current GUID,
    ''' then a rebuild of bill-wise dues.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try

            ' EditPurchase is called right after these fields are set from the current record.
            Me.lnVoucherNo = Me.obs.Current("voucher_no")
            Me.strhID = Me.obs.Current("journalGUID").ToString
            EditPurchase()
            EditTojournalDetails(Me.obs.Current("journalGUID").ToString)

            ' The new vendor's dues are always rebuilt. The old vendor's dues are rebuilt too when
            ' the vendor changed, so the bill no longer counts against the old account.
            Me.oACC1.MakeBillWiseDue(Me.cboCrAc.SelectedValue)
            If Me.lsCrAccid <> Me.cboCrAc.SelectedValue Then
                Me.oACC1.MakeBillWiseDue(CInt(Me.lsCrAccid))
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

#End Region 'Edit

#Region "Delete"

    ''' <summary>
    ''' Also fires on Esc, because DE makes this button the form's CancelButton.
    ''' </summary>
    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs) Handles btnExit.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Deletes only after the user answers Yes. usp_DeleteJournal gets the current journal GUID and
    ''' the user, and its message is shown when the first entry of the collection reports failure.
    ''' </summary>
    Private Sub oAEM1_OnDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try

            Dim ss = "Want to delete this transsaction"


            Msg.FontSize = 12
            Msg.FillColor = Color.FromArgb(214, 227, 250)
            If Msg.Show(ss & "?", CInt(2), , Msg.eMsgIcon.Information) = eYesNoANS.Yes Then
                Dim p = oSQL.Paramertic.MkParam3Collection
                Dim p1 = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
                Dim p2 = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, Me.obs.Current("journalGUID").ToString, ParameterDirection.Input)
                p.Add(p1) : p.Add(p2)
                oSQL.Paramertic.RunStored("usp_DeleteJournal", p)
                If p(0).SqlValue = False Then
                    MessageBox.Show(p(2).Value.ToString)
                Else
                End If
            End If


        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

#End Region 'Delete

#End Region 'Add/Edit/Delete

#End Region 'AEM


    ''' <summary>
    ''' Needs a current record and a non-empty gross purchase value. It then previews
    ''' PurchaseJute.rpt filtered to the item rows of this journal's hID.
    ''' </summary>
    Private Sub btnPrint_Click(sender As System.Object, e As System.EventArgs) Handles btnPrint.Click
        Try
            If Me.obs.Count > 0 Then
                Dim s As System.Collections.ArrayList = New ArrayList
                If Me.txtGrossPurchase.Value.ToString.Length > 0 Then
                    Dim p As sCrystalAttribs


                    p.SetDefault()
                    p.WinTitle = "Accounts Books"
                    p.DisplayGroupTree = False
                    p.ShowGroupTreeButton = False


                    ' The selection formula compares itemtran.journalhID with the hID value passed
                    ' through ToSave. The empty list s goes in as the extra argument.
                    HisabSAP.Reports.Preview("PurchaseJute.rpt", p, "{itemtran.journalhID} = " + Me.obs.Current("hID").ToString.ToSave, s, Nothing)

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
    ''' Opens the vendor master over a dimmed form. The vendor list is then reloaded so new or
    ''' changed accounts appear.
    ''' </summary>
    Private Sub lblVendor_DoubleClick(sender As Object, e As EventArgs) Handles lblVendor.DoubleClick
        Try

            Me.Opacity = 0.1
            Dim o As New frmVendor
            o.ShowDialog()
            o.Dispose()
            Me.Opacity = 1

            If Me.obs.Count > 0 Then
                ' hID is read before the DataSource is replaced. The navigator can then return to
                ' the same record and the bindings show its vendor again.
                Dim hid As Integer = Me.obs.Current("hID")

                Me.cboCrAc.DataSource = oSQL.openQuery(If(ModuleMain1.oOPTION1.SundryListType = True, "select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=36 OR PrimaryLavelID=27 OR PrimaryLavelID=22) ORDER BY nm", "select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=36 OR PrimaryLavelID=27 OR PrimaryLavelID=22) ORDER BY nm"))
                With Me.RecNavigator1

                    .GotoID(hid)
                End With
            Else
                Me.cboCrAc.DataSource = oSQL.openQuery(If(ModuleMain1.oOPTION1.SundryListType = True, "select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=36 OR PrimaryLavelID=27 OR PrimaryLavelID=22) ORDER BY nm", "select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=36 OR PrimaryLavelID=27 OR PrimaryLavelID=22) ORDER BY nm"))
                ' With no records, the reloaded list starts with no vendor selected.
                Me.cboCrAc.SelectedIndex = -1
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
