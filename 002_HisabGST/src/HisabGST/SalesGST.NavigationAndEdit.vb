' Keeps the sales entry screen in step with the record navigator and writes edits back to the
' database. After each navigation, the handlers reload the pending sales-return memos, journal
' details, item grid and totals for the current journal. They then decide which of the
' credit-slip, print-credit-note and adjust controls show, while a cancel refreshes only the grid
' and those controls. EditSales reads the form fields, picks the credit-note reference, derives
' the invoice reference and passes everything to the stored procedure usp_EditPurchaseSale. The
' key and double-click handlers open the customer and list forms as dialogs, then reload the combo
' boxes they feed and keep the earlier choice.
Imports DevExpress.XtraEditors
Imports HisabGST.HisabError
Imports HisabSys

Namespace HisabGST
Partial Public Class SalesGST
Inherits HisabSys.oFormBase
    ''' <summary>
    ''' Runs after the navigator moves. Every query here is keyed on obs.Current, so when obs has no
    ''' rows the else branch binds empty results instead of reading a current row.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then
                ' Sales-return memos on this customer's side with a nonzero debit amount.
                ' EditSales later takes the current row of this list as the credit note to adjust
                ' when adjustment text is filled in.
                obsPendingCrNote.DataSource = DataMaster.oSQL.openQuery("SELECT hID,journal_dt,voucher_id,dr_amt,journalGUID FROM journal WHERE EntryType='SalesReturn' AND dr_side=1 AND dr_amt<>0 AND is_memo=1 AND CrAccID = " & CInt(obs.Current("CrAccID")).ToString, -100)
                obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM journalDetails WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), -100)
                ' Item lines come from the grid view over the business data connection, ordered by
                ' hid.
                DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',qty AS qty,freeqty AS free,totqty AS 'Tot Qty',UnitSymbol,mrpall AS MRP,billRate AS 'Rate',taxPercent AS 'Tax%',idiscPercent,TradeDiscPercent,netAmt AS 'Net Amount' from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & " order by hid", eConnString.BussinessOrData, -100)
                obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotGross,TotTax,TotCess,TotAddlCess FROM ItemTranGroupByJournalGUID WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), -100)
                ' The credit-slip button shows only when the grouped totals report a positive
                ' gross. When no totals row comes back, the button is left as it was.
                If obsTotal.Count > 0 Then
                    If obsTotal.Current("TotGross") > 0 Then
                        btnCrSlip.Visible = True
                        btnCrSlip.Enabled = True
                    Else
                        btnCrSlip.Visible = False
                    End If
                End If
                getLedgerBal()
                ' Counts only memos with a strictly positive debit amount, unlike the <>0 filter
                ' of the pending list above. A memo with a negative amount is therefore listed but
                ' not counted.
                Dim myCount = DataMaster.oSQL.Run.GetValue("SELECT count(hID) FROM journal WHERE EntryType='SalesReturn' AND dr_side=1 AND dr_amt>0 AND is_memo=1 AND CrAccID = " & CInt(obs.Current("CrAccID")).ToString)
                ' A non-blank AdjReferance means this sale already settles a credit note, so
                ' printing is offered and adjusting is hidden. For example, with a blank reference
                ' and a count of 2, the adjust button, red label and picture all show. With a
                ' count of 0 they stay hidden.
                Dim myCrNoteRef = DataMaster.oSQL.Run.GetValue("SELECT AdjReferance FROM journalDetails WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))
                ' A missing reference and a blank reference lead to the same outcome, which is
                ' decided by the count alone.
                If Not myCrNoteRef Is Nothing Then
                    If Len(myCrNoteRef.ToString.Trim) > 0 Then
                        btnPrintCrNote.Visible = True
                        btnAdj.Visible = False
                        PictureBox1.Visible = False
                        lblAdjust.ForeColor = Color.Black
                    Else
                        btnPrintCrNote.Visible = False
                        If myCount > 0 Then
                            btnAdj.Visible = True
                            lblAdjust.ForeColor = Color.Red
                            PictureBox1.Visible = True
                        Else
                            btnAdj.Visible = False
                            lblAdjust.ForeColor = Color.Black
                            PictureBox1.Visible = False
                        End If
                    End If
                Else
                    btnPrintCrNote.Visible = False
                    If myCount > 0 Then
                        btnAdj.Visible = True
                        lblAdjust.ForeColor = Color.Red
                        PictureBox1.Visible = True
                    Else
                        btnAdj.Visible = False
                        PictureBox1.Visible = False
                        lblAdjust.ForeColor = Color.Black
                    End If
                End If
            Else
                ' WHERE 1 = 0 returns the column layout with no rows, so the bound sources and
                ' grid stay bound but empty.
                obsPendingCrNote.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM journal WHERE 1 = 0", -100)
                obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM journalDetails WHERE 1 = 0", -100)
                DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',qty AS qty,freeqty AS free,totqty AS 'Tot Qty',UnitSymbol,mrpall AS MRP,billRate AS 'Rate',taxPercent AS 'Tax%',idiscPercent,TradeDiscPercent,netAmt AS 'Net Amount' from ItemLedgerForSalePurchaseGrid WHERE 1 = 0", eConnString.BussinessOrData, -100)
                obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotGross,TotTax,TotCess,TotAddlCess FROM ItemTranGroupByJournalGUID WHERE 1 = 0 ", -100)
                btnPrintCrNote.Visible = False
                btnAdj.Visible = False
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs after a cancel in the navigator. It reloads only the item grid and redoes the
    ''' credit-note control logic, leaving the pending, detail and total sources as navigation
    ''' loaded them.
    ''' </summary>
    Private Sub RecNavigator1_AfterCallCancel() Handles RecNavigator1.AfterCallCancel
        Try
            If obs.Count > 0 Then
                ' Same grid query as after navigation, so the grid shows the stored lines of the
                ' current journal again.
                DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',qty AS qty,freeqty AS free,totqty AS 'Tot Qty',UnitSymbol,mrpall AS MRP,billRate AS 'Rate',taxPercent AS 'Tax%',idiscPercent,TradeDiscPercent,netAmt AS 'Net Amount' from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & " order by hid", eConnString.BussinessOrData, -100)
                Dim myCount = DataMaster.oSQL.Run.GetValue("SELECT count(hID) FROM journal WHERE EntryType='SalesReturn' AND dr_side=1 AND dr_amt>0 AND is_memo=1 AND CrAccID = " & CInt(obs.Current("CrAccID")).ToString)
                Dim myCrNoteRef = DataMaster.oSQL.Run.GetValue("SELECT AdjReferance FROM journalDetails WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))
                If Not myCrNoteRef Is Nothing Then
                    If Len(myCrNoteRef.ToString.Trim) > 0 Then
                        btnPrintCrNote.Visible = True
                        btnAdj.Visible = False
                        lblAdjust.ForeColor = Color.Black
                        PictureBox1.Visible = False
                    Else
                        btnPrintCrNote.Visible = False
                        If myCount > 0 Then
                            btnAdj.Visible = True
                            lblAdjust.ForeColor = Color.Red
                            PictureBox1.Visible = True
                        Else
                            btnAdj.Visible = False
                            lblAdjust.ForeColor = Color.Black
                            PictureBox1.Visible = False
                        End If
                    End If
                Else
                    btnPrintCrNote.Visible = False
                    If myCount > 0 Then
                        btnAdj.Visible = True
                        lblAdjust.ForeColor = Color.Red
                        PictureBox1.Visible = True
                    Else
                        btnAdj.Visible = False
                        lblAdjust.ForeColor = Color.Black
                        PictureBox1.Visible = False
                    End If
                End If
            Else
                ' With no record, the grid is emptied and every credit-note control is reset to
                ' hidden with a black label.
                DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',qty AS qty,freeqty AS free,totqty AS 'Tot Qty',UnitSymbol,mrpall AS MRP,billRate AS 'Rate',taxPercent AS 'Tax%',idiscPercent,TradeDiscPercent,netAmt AS 'Net Amount' from ItemLedgerForSalePurchaseGrid WHERE 1 = 0", eConnString.BussinessOrData, -100)
                btnPrintCrNote.Visible = False
                btnAdj.Visible = False
                lblAdjust.ForeColor = Color.Black
                PictureBox1.Visible = False
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' One handler serves four amount boxes. Less and adjustment amounts are kept negative: typing
    ''' 50 in the less box turns it into -50, while 0 or an already negative value is left alone.
    ''' The add and round-off boxes keep their sign. RoundOff runs after the sign change, so it
    ''' works from the signed values.
    ''' </summary>
    Private Sub txtAddAmt_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAdjAmt.Validated, txtAddAmt.Validated, txtLessAmt.Validated, txtRoundOffAmt.Validated
        Try
            If txtLessAmt.Value > 0 Then txtLessAmt.Text = -1 * txtLessAmt.Value
            If txtAdjAmt.Value > 0 Then txtAdjAmt.Text = -1 * txtAdjAmt.Value
            Call RoundOff()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub cboCrAc_KeyDown(sender As Object, e As KeyEventArgs) Handles cboCrAc.KeyDown
        Try
            ' F4 in the account box opens the customer form as a dialog.
            If e.KeyCode = Keys.F4 Then
                Dim selectedID As Integer
                ' An Integer cannot hold Nothing, so an empty selection stores 0. The later test
                ' against Nothing is therefore a test for 0, and an account with ID 0 is treated
                ' as no selection.
                If Me.cboCrAc.SelectedItem IsNot Nothing Then selectedID = Me.cboCrAc.SelectedValue Else selectedID = Nothing
                ' The form is dimmed to 10% opacity while the dialog is open and restored to full
                ' afterwards.
                Me.Opacity = 0.1
                Dim customerForm As New frmCustomer
                ' Only a positive account ID is handed over, so the dialog opens on that customer.
                If cboCrAc.SelectedValue > 0 Then
                    customerForm.myAccID = cboCrAc.SelectedValue
                End If
                customerForm.ShowDialog()
                customerForm.Dispose()
                customerForm = Nothing
                Me.Opacity = 1
                ' The list is reloaded so customers added or changed in the dialog appear. It
                ' keeps active accounts with is_ledger below 2 under primary levels 35 or 27,
                ' sorted by name.
                cboCrAc.DataSource = DataMaster.oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=27) ORDER BY nm", -100)
                ' Restores the selection held before the dialog, or clears it when that was 0.
                If selectedID = Nothing Then cboCrAc.SelectedIndex = -1 Else Me.cboCrAc.SelectedValue = selectedID
                cboCrAc.SelectedValue = selectedID
                Me.Refresh()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' On leaving the account box, copies the account's name and identifier into the name and
    ''' address boxes. Nothing changes when no account is selected.
    ''' </summary>
    Private Sub cboCrAc_Validated(sender As Object, e As EventArgs) Handles cboCrAc.Validated
        Try
            If cboCrAc.SelectedIndex > -1 Then
                ' Both lookups go to AccountsList on the business data connection, keyed by the
                ' selected account ID converted to an integer.
                txtName.Text = DataMaster.oSQL.Run.GetValue("SELECT nm FROM AccountsList WHERE hID = " & CInt(cboCrAc.SelectedValue).ToString, eConnString.BussinessOrData)
                Dim lsAdress = DataMaster.oSQL.Run.GetValue("SELECT identifier FROM AccountsList WHERE hID = " & CInt(cboCrAc.SelectedValue).ToString, eConnString.BussinessOrData)
                ' An empty identifier clears the address box rather than keeping the previous
                ' customer's text.
                If lsAdress.ToString.Length > 0 Then
                    txtAddress.Text = lsAdress.ToString
                Else
                    txtAddress.Text = ""
                End If
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Saves changes to the current sales journal. Most parameters come straight from form
    ''' controls. The fixed values are the debit account 29, dr_side 0, is_memo 0, and the entry
    ''' type and screen 'Sales'.
    ''' </summary>
    Private Sub EditSales()
        Try
            ' With no route chosen, the route combo is set to value 77 before @ID1 reads it.
            If cboRoute.SelectedIndex = -1 Then
                cboRoute.SelectedValue = 77
            End If
            Dim myCrNote = Nothing
            ' The credit-note reference is chosen in order. An existing AdjReferance on this
            ' journal wins. Otherwise, if adjustment text was typed and pending memos were loaded
            ' on navigation, the current pending memo's journalGUID is used. In every other case
            ' it is empty.
            myCrNote = DataMaster.oSQL.Run.GetValue("SELECT AdjReferance FROM journalDetails WHERE journalGUID= " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))
            If myCrNote IsNot Nothing AndAlso Len(Trim(myCrNote.ToString)) > 0 Then
                lsCrNoteGUID = myCrNote
            Else
                If Len(txtAdjustment.Text.Trim) > 0 Then
                    If obsPendingCrNote.Count > 0 Then
                        lsCrNoteGUID = obsPendingCrNote.Current("journalGUID").ToString
                    Else
                        lsCrNoteGUID = ""
                    End If
                Else
                    lsCrNoteGUID = ""
                End If
            End If
            ' The parameters are created first and then added in one block further down. The whole
            ' collection goes to the stored procedure.
            Dim pJournal = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            ' Only the date part of the picker value is passed, as long date text.
            Dim p1 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.DateTime, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim p2 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.NVarChar, txtVouNum.Text, ParameterDirection.Input)
            Dim p3 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "Sales", ParameterDirection.Input)
            Dim p4 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.NVarChar, txtNarration.Text.ToString, ParameterDirection.Input)
            Dim p5 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 29, ParameterDirection.Input)
            Dim p6 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim p7 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Text, ParameterDirection.Input)
            Dim p8 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim p9 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "Sales", ParameterDirection.Input)
            Dim p11 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.NVarChar, txtAddDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim p12 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.NVarChar, txtLessDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim p13 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
            Dim p14 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, txtAddAmt.Value.ToString, ParameterDirection.Input)
            Dim p15 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, txtLessAmt.Value.ToString, ParameterDirection.Input)
            Dim p16 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, txtRoundOffAmt.Value.ToString, ParameterDirection.Input)
            Dim p17 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, txtVAT.Text, ParameterDirection.Input)
            Dim p18 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ID1", SqlDbType.Int, cboRoute.SelectedValue, ParameterDirection.Input)
            Dim p19 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T1", SqlDbType.NVarChar, txtName.Text, ParameterDirection.Input)
            Dim p20 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T11", SqlDbType.NVarChar, txtAddress.Text, ParameterDirection.Input)
            Dim p21 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim p22 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AdjDescription", SqlDbType.NVarChar, txtAdjustment.Text, ParameterDirection.Input)
            Dim p23 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AdjAmt", SqlDbType.Decimal, txtAdjAmt.Text, ParameterDirection.Input)
            Dim p24 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AdjReferance", SqlDbType.NVarChar, lsCrNoteGUID, ParameterDirection.Input)
            Dim p25 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCess.Value.ToString, ParameterDirection.Input)
            Dim p26 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, obs.Current("journalGUID").ToString, ParameterDirection.Input)
            ' lsIRN stays empty when no GST info row is loaded or the GSTIN is blank, and @T2 then
            ' carries an empty string.
            Dim lsIRN As String = ""
            If obsGSTinfo.Count > 0 Then
                If obsGSTinfo.Current("Gstin").ToString.Trim <> "" Then
                    ' The invoice reference is the SHA-256 of the trimmed GSTIN, the financial
                    ' year of the journal date, the literal "INV" and the trimmed voucher number.
                    ' Only the date part of the journal date is used.
                    lsIRN = SHA256(obsGSTinfo.Current("Gstin").ToString.Trim & GetFinancialYear(dtJournalDt.Value.Date).ToString.Trim & "INV" & txtVouNum.Text.Trim)
                End If
            End If
            ' A QR image is written only when the PrintIRN option is on and a reference was
            ' derived.
            If oOPTION1.PrintIRN = True Then
                If Len(lsIRN.Trim) > 0 Then SaveQRtoPNG(lsIRN.Trim)
            End If
            Dim p27 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T2", SqlDbType.NVarChar, lsIRN, ParameterDirection.Input)
            ' @T3, @D2, @N2 and @ID2 are always sent as blank, Nothing or zero.
            Dim p28 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T3", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim p29 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@D2", SqlDbType.NVarChar, Nothing, ParameterDirection.Input)
            Dim p30 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@N2", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim p31 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ID2", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim p32 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TCSamount", SqlDbType.Decimal, txttcs.Value.ToString, ParameterDirection.Input)
            ' @ID3 starts at 0. A missing cost centre or one below 1 keeps 0, otherwise the
            ' selected ID replaces it. For example, a selection of 4 sends 4 and a selection of 0
            ' sends 0.
            Dim p33 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)
            If cboCostCentre.SelectedValue Is Nothing Then
            ElseIf cboCostCentre.SelectedValue < 1 Then
                p33 = DataMaster.oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)
            Else
                p33 = DataMaster.oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, cboCostCentre.SelectedValue, ParameterDirection.Input)
            End If
            Dim p34 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCess.Value.ToString, ParameterDirection.Input)
            pJournal.Add(p1)
            pJournal.Add(p2)
            pJournal.Add(p3)
            pJournal.Add(p4)
            pJournal.Add(p5)
            pJournal.Add(p6)
            pJournal.Add(p7)
            pJournal.Add(p8)
            pJournal.Add(p9)
            pJournal.Add(p11)
            pJournal.Add(p12)
            pJournal.Add(p13)
            pJournal.Add(p14)
            pJournal.Add(p15)
            pJournal.Add(p16)
            pJournal.Add(p17)
            pJournal.Add(p18)
            pJournal.Add(p19)
            pJournal.Add(p20)
            pJournal.Add(p21)
            pJournal.Add(p22)
            pJournal.Add(p23)
            pJournal.Add(p24)
            pJournal.Add(p25)
            pJournal.Add(p26)
            pJournal.Add(p27)
            pJournal.Add(p28)
            pJournal.Add(p29)
            pJournal.Add(p30)
            pJournal.Add(p31)
            pJournal.Add(p32)
            pJournal.Add(p33)
            pJournal.Add(p34)
            ' The stored procedure runs on the business data connection with the full collection.
            DataMaster.oSQL.Paramertic.RunStored("usp_EditPurchaseSale", eConnString.BussinessOrData, pJournal, -100)
            ' After the call, the first and third entries of the collection are read back. When
            ' the first holds SQL false, the text of the third is shown to the user. On success
            ' nothing is shown.
            If pJournal(0).SqlValue = SqlTypes.SqlBoolean.False Then
                Windows.Forms.MessageBox.Show(pJournal(2).Value.ToString)
            Else
            End If
            ' The credit-note GUID is cleared after the call, so the next save works it out again
            ' from the lookup.
            lsCrNoteGUID = ""
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Double-clicking the route label opens the list form as a dialog. It then reloads the routes,
    ''' which are ListMaster rows with underGroupID 2, so edits made there appear, and reselects the
    ''' earlier route. As in the customer handler, 0 counts as no selection.
    ''' </summary>
    Private Sub lblRoute_DoubleClick(sender As Object, e As EventArgs) Handles lblRoute.DoubleClick
        Dim selectedID As Integer
        If Me.cboRoute.SelectedItem IsNot Nothing Then selectedID = Me.cboRoute.SelectedValue Else selectedID = Nothing
        Try
            Me.Opacity = 0.1
            Dim listForm As New ListMaster
            listForm.ShowDialog()
            listForm.Dispose()
            listForm = Nothing
            Me.Opacity = 1
            cboRoute.DataSource = DataMaster.oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=2 ORDER BY nm", eConnString.BussinessOrData, -100)
            If selectedID = Nothing Then cboRoute.SelectedIndex = -1 Else Me.cboRoute.SelectedValue = selectedID
            Me.cboRoute.SelectedValue = selectedID
            Me.Refresh()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
