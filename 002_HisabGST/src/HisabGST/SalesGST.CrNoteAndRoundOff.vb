' Prints credit notes and credit slips from the sales form, recalculates TCS, round-off and gross
' total, sets button state from the user's role, and shows the customer's ledger balance. Both
' print handlers begin from the current sale in obs and stop unless it has a positive CrAccID. For
' a credit note, obs1's AdjReferance is treated as a journal GUID, and its journal, journalDetails
' and ItemLedgerForSaleReturnPrint rows are loaded into binding sources. Those sources then go to
' a DOS or WIN report chosen by the PrinterType and CrNote options. RoundOff reads and rewrites
' the amount text boxes and relies on their current values.
Imports HisabSys
Imports System.Data.SqlClient
Imports HisabSys.oGPreview
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports HisabSys.vb11
Namespace HisabGST
Partial Public Class SalesGST : Inherits oFormBase

    Private Sub btnPrintCrNote_Click(sender As System.Object, e As System.EventArgs) Handles btnPrintCrNote.Click
        ' Both AdjustSalesReturn and PrintSalesReturn are needed here, although the print button
        ' is enabled when either one is granted.
        If LocalUsrRole.AdjustSalesReturn = False Or LocalUsrRole.PrintSalesReturn = False Then
            MessageBox.Show("You are not authorised to adjust return")
            Exit Sub
        End If
        ' A credit note is printed only for a current sale whose credit account ID is positive;
        ' otherwise the handler returns without a message.
        If obs.Count > 0 Then
            If obs.Current("CrAccID") <= 0 Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        Try
            ' PrinterType selects the DMP80 or Laser path; any other value prints nothing but
            ' still returns focus to the form.
            If ModuleMain1.oOPTION1.PrinterType.Trim = "DMP80" Then
                If obs.Count > 0 Then
                    ''form DMP 80 dot matrix printer

                    Dim Winlist As New ArrayList
                    Dim dAmount As Decimal = Decimal.Zero
                    dAmount = CDec(Val(txtAdjAmt.Value))
                    Dim lsJournalGUID As Object = Nothing
                    If dAmount.ToString.Length > 0 Then
                        Try
                            ' obsPendingCrNote holds the whole journal set for the adjusted
                            ' return, with no dr_side filter.
                            obsPendingCrNote.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM journal WHERE JournalGUID = " + oLIB.Strings.ToSave(obs1.Current.Item("AdjReferance").ToString), -100)

                            ' The GUID is read back from journal, so an AdjReferance with no
                            ' matching journal row ends up in the empty-result branch rather than
                            ' in the detail queries.
                            lsJournalGUID = DataMaster.oSQL.Run.GetValue("SELECT journalGUID FROM journal WHERE JournalGUID =" + oLIB.Strings.ToSave(obs1.Current("AdjReferance").ToString), eConnString.BussinessOrData)
                            If Len(lsJournalGUID.ToString) > 0 Then
                                oBsCrnoteDetails.DataSource = DataMaster.oSQL.openQuery("select * from journalDetails where JournalGUID=" & oLIB.Strings.ToSave(lsJournalGUID.ToString), -100)
                                ' The DOS layouts get only the dr_side=0 SalesReturn rows of that
                                ' journal through obs2.
                                obs2.DataSource = DataMaster.oSQL.openQuery("select * from journal where dr_side=0 and EntryType='SalesReturn' and journalGUID=" & oLIB.Strings.ToSave(lsJournalGUID.ToString), -100)
                            Else
                                ' The "where 1=0" queries give the bindings their columns with no
                                ' rows, so the print calls below still receive valid, empty
                                ' sources.
                                oBsCrnoteDetails.DataSource = DataMaster.oSQL.openQuery("select * from journalDetails where 1=0", -100)
                                obs2.DataSource = DataMaster.oSQL.openQuery("select * from journal where 1=0", -100)
                            End If
                        Catch ex As Exception
                            ' On a load failure the error is shown and nothing is printed.
                            HisabError.clsCommon.ShowError(ex)
                            Exit Sub

                        End Try

                        ''calling function DMP 80 dot matrix printer

                        Dim lsBill As String
                        lsBill = ""
                        ' The header line passed to the DOS layouts combines the voucher number
                        ' with the bill date in short date format.
                        lsBill = "Bill No : " & CType(txtVouNum, TextBox).Text & "  Bill Date : " & FormatDateTime(CDate(dtJournalDt.Value), DateFormat.ShortDate)

                        ' The CrNote option picks the dot-matrix layout; values other than CrNote1
                        ' and CrNote2 print nothing on this path.
                        If ModuleMain1.oOPTION1.PrinterType.Trim = "DMP80" And ModuleMain1.oOPTION1.CrNote.Trim = "CrNote1" Then
                            Dim ob As New HisabGST.oReports.DOS
                            ' Item lines are ordered by hID before being handed to the layout.
                            obsReportItemLedger.DataSource = DataMaster.oSQL.openQuery("select * from ItemLedgerForSaleReturnPrint WHERE journalGUID = " & oLIB.Strings.ToSave(obs1.Current.Item("AdjReferance").ToString) & " ORDER BY hID", eConnString.BussinessOrData, -100)

                            ob.CrNote1(lsJournalGUID.ToString, obs2, oBsCrnoteDetails, obsReportItemLedger, lsBill)
                        ElseIf ModuleMain1.oOPTION1.PrinterType.Trim = "DMP80" And ModuleMain1.oOPTION1.CrNote.Trim = "CrNote2" Then
                            Dim ob As New HisabGST.oReports.DOS
                            obsReportItemLedger.DataSource = DataMaster.oSQL.openQuery("select * from ItemLedgerForSaleReturnPrint WHERE journalGUID = " & oLIB.Strings.ToSave(obs1.Current.Item("AdjReferance").ToString) & " ORDER BY hID", eConnString.BussinessOrData, -100)

                            ob.CrNote2(lsJournalGUID.ToString.ToString, obs2, oBsCrnoteDetails, obsReportItemLedger, lsBill)
                        End If
                    Else
                        MessageBox.Show("No record")
                    End If
                Else
                    MessageBox.Show("No record")
                End If
            ElseIf ModuleMain1.oOPTION1.PrinterType.Trim = "Laser" Then
                If obs.Count > 0 Then
                    Dim Winlist As New ArrayList
                    Dim dAmount As Decimal = Decimal.Zero
                    dAmount = CDec(Val(txtAdjAmt.Value))
                    If dAmount.ToString.Length > 0 Then
                        Try
                            obsPendingCrNote.DataSource = DataMaster.oSQL.openQuery("Select * FROM journal WHERE JournalGUID = " + oLIB.Strings.ToSave(obs1.Current.Item("AdjReferance").ToString), -100)

                            Dim lsJournalGUID As Object = Nothing
                            lsJournalGUID = DataMaster.oSQL.Run.GetValue("Select journalGUID FROM journal WHERE JournalGUID =" + oLIB.Strings.ToSave(obs1.Current("AdjReferance").ToString), eConnString.BussinessOrData)
                            If Len(lsJournalGUID.ToString) > 0 Then
                                oBsCrnoteDetails.DataSource = DataMaster.oSQL.openQuery("Select * from journalDetails where JournalGUID=" & oLIB.Strings.ToSave(lsJournalGUID.ToString), -100)
                            Else
                                oBsCrnoteDetails.DataSource = DataMaster.oSQL.openQuery("Select * from journalDetails where 1=0", -100)
                            End If


                        Catch ex As Exception
                            HisabError.clsCommon.ShowError(ex)
                            Exit Sub

                        End Try

                        Dim ob As HisabGST.oReports.WIN
                        ob = New HisabGST.oReports.WIN
                        ' The Laser path supports CrNote1, CrNote2 and CrNote4; each one reloads
                        ' the item ledger for the same AdjReferance and prints only if it has
                        ' rows, with no message when it is empty.
                        If ModuleMain1.oOPTION1.PrinterType.Trim = "Laser" And ModuleMain1.oOPTION1.CrNote.Trim = "CrNote1" Then
                            obsReportItemLedger.DataSource = DataMaster.oSQL.openQuery("Select * from ItemLedgerForSaleReturnPrint WHERE journalGUID = " & oLIB.Strings.ToSave(obs1.Current.Item("AdjReferance").ToString), eConnString.BussinessOrData, -100)
                            If obsReportItemLedger.Count > 0 Then
                                ' The journal GUID comes from obsPendingCrNote's current row, so
                                ' that source must hold at least one row at this point.
                                ob.SaleReturn1(obsPendingCrNote.Current.Item("journalGUID").ToString, obsPendingCrNote, oBsCrnoteDetails, obsReportItemLedger)
                            End If

                        ElseIf ModuleMain1.oOPTION1.PrinterType.Trim = "Laser" And ModuleMain1.oOPTION1.CrNote.Trim = "CrNote2" Then
                            obsReportItemLedger.DataSource = DataMaster.oSQL.openQuery("Select * from ItemLedgerForSaleReturnPrint WHERE journalGUID = " & oLIB.Strings.ToSave(obs1.Current.Item("AdjReferance").ToString), eConnString.BussinessOrData, -100)
                            If obsReportItemLedger.Count > 0 Then
                                ob.SaleReturn2(obsPendingCrNote.Current.Item("journalGUID").ToString, obsPendingCrNote, oBsCrnoteDetails, obsReportItemLedger)

                            End If

                        ElseIf ModuleMain1.oOPTION1.PrinterType.Trim = "Laser" And ModuleMain1.oOPTION1.CrNote.Trim = "CrNote4" Then
                            obsReportItemLedger.DataSource = DataMaster.oSQL.openQuery("Select * from ItemLedgerForSaleReturnPrint WHERE journalGUID = " & oLIB.Strings.ToSave(obs1.Current.Item("AdjReferance").ToString), eConnString.BussinessOrData, -100)
                            If obsReportItemLedger.Count > 0 Then
                                ob.SaleReturn4(obsPendingCrNote.Current.Item("journalGUID").ToString, obsPendingCrNote, oBsCrnoteDetails, obsReportItemLedger)

                            End If
                        End If
                    Else
                        MessageBox.Show("No record")
                    End If
                Else
                    MessageBox.Show("No record")
                End If

            End If

            ' Focus goes back to the form after any print path.
            Focus()


        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnCrSlip_Click(sender As System.Object, e As System.EventArgs) Handles btnCrSlip.Click
        If obs.Count > 0 Then
            ' This uses the same precondition as the credit note: a current sale with a positive
            ' credit account.
            If obs.Current.Item("CrAccID") <= 0 Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        Try
            If obs.Count > 0 Then
                Dim dtFromdate As Date
                Dim dtTodate As Date
                Dim lsName As String
                Dim lsAddress As String
                Dim liPrintfromHeading As Integer = 0
                Dim liaccId As Integer = 0
                ' Both ends of the period start at the sale's journal_dt and are then passed to
                ' the period dialog as the slip range.
                dtFromdate = CDate(obs.Current.Item("journal_dt"))
                dtTodate = CDate(obs.Current.Item("journal_dt"))
                ZENVAREX.DialogTo.Periodx(dtFromdate, dtTodate, ePeriodSpan.Dt1ToDt2, eSpanRestrict.NoRestrict, False, True)

                ' The slip account comes from the combo box, while the heading lookup below uses
                ' the CrAccID of the current row.
                liaccId = CInt(cboCrAc.SelectedValue)
                lsName = txtName.Text
                lsAddress = txtAddress.Text
                Try
                    ' N1 of accDetails is passed through as liPrintfromHeading; any failure in the
                    ' lookup or the conversion leaves it at 0.
                    liPrintfromHeading = DataMaster.oSQL.Run.GetValue("Select N1 FROM accDetails WHERE accID = " & obs.Current.Item("CrAccID").ToString)
                Catch ex As Exception
                    liPrintfromHeading = 0
                End Try

                If ModuleMain1.oOPTION1.PrinterType = "DMP80" Then
                    Try
                        Dim ob As oReports.DOS
                        ob = New oReports.DOS
                        ob.CrSlip(liaccId, lsName, lsAddress, dtFromdate, dtTodate, liPrintfromHeading)
                    Catch ex As Exception
                        HisabError.clsCommon.ShowError(ex)
                    End Try
                ElseIf ModuleMain1.oOPTION1.PrinterType = "Laser" And ModuleMain1.oOPTION1.SaleBill.Trim <> "SaleBill4" Then
                    Dim ob As HisabGST.oReports.WIN
                    ob = New HisabGST.oReports.WIN
                    ob.CrSlip1(liaccId, lsName, lsAddress, dtFromdate, dtTodate, liPrintfromHeading)
                ElseIf ModuleMain1.oOPTION1.PrinterType = "Laser" And ModuleMain1.oOPTION1.SaleBill.Trim = "SaleBill4" Then
                    ' The six parameters are added in this fixed order: from date, to date,
                    ' account, name, address, heading value.
                    Dim lstPara As New ArrayList
                    lstPara.Add(dtFromdate)
                    lstPara.Add(dtTodate)
                    lstPara.Add(liaccId)
                    lstPara.Add(lsName)
                    lstPara.Add(lsAddress)
                    lstPara.Add(liPrintfromHeading)
                    Dim cattrb As New HisabSys.sCrystalAttribs
                    cattrb.SetDefault()
                    cattrb.WinTitle = "Credit Slip"
                    cattrb.DisplayGroupTree = False
                    cattrb.ShowGroupTreeButton = False
                    ' The selection formula limits Sales rows to the customer and to an inclusive
                    ' date range; for account 15 it starts "{Sales.CustomerID} = 15 And
                    ' {Sales.journal_dt} >= DateTime(".
                    HisabSAP.Reports.Preview("CreditSlip.rpt", cattrb, "{Sales.CustomerID} = " & liaccId.ToString & " And {Sales.journal_dt} >= DateTime(" & oLIB.Dates.ToSaveSql(dtFromdate) & ") And {Sales.journal_dt} <= DateTime(" & oLIB.Dates.ToSaveSql(dtTodate) & ")", lstPara, Nothing)
                End If
            End If
            Focus()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' A right-click gives a second route to the credit slip, which always uses the WIN CrSlip1
    ''' layout whatever the PrinterType or SaleBill option.
    ''' </summary>
    Private Sub btnCrSlip_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles btnCrSlip.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If obs.Count > 0 Then
                If obs.Current.Item("CrAccID") <= 0 Then
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
            Try
                If obs.Count > 0 Then
                    Dim dtFromdate As Date
                    Dim dtTodate As Date
                    Dim lsName As String
                    Dim lsAddress As String
                    Dim liPrintfromHeading As Integer = 0
                    Dim liaccId As Integer = 0
                    dtFromdate = CDate(obs.Current.Item("journal_dt"))
                    dtTodate = CDate(obs.Current.Item("journal_dt"))
                    ZENVAREX.DialogTo.Periodx(dtFromdate, dtTodate, ePeriodSpan.Dt1ToDt2, eSpanRestrict.NoRestrict, False, True)
                    liaccId = CInt(cboCrAc.SelectedValue)
                    lsName = txtName.Text
                    lsAddress = txtAddress.Text
                    Try
                        ' Unlike the click handler, the heading value here is looked up with the
                        ' combo box account.
                        liPrintfromHeading = DataMaster.oSQL.Run.GetValue("Select N1 FROM accDetails WHERE accID = " & liaccId.ToString)
                    Catch ex As Exception
                        liPrintfromHeading = 0
                    End Try

                    Dim ob As HisabGST.oReports.WIN
                    ob = New HisabGST.oReports.WIN
                    ob.CrSlip1(liaccId, lsName, lsAddress, dtFromdate, dtTodate, liPrintfromHeading)

                End If
            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Cancelling BeforeAdd stops add mode from starting for users without the AddSales right.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        If LocalUsrRole.AddSales = False Then
            MessageBox.Show("You are Not authorised To add sales")
            e.Cancel = True
        End If
    End Sub

    Private Sub btnFilter_Click(sender As System.Object, e As System.EventArgs) Handles btnFilter.Click
        ' The button caption holds the toggle state: "Filter" means no customer filter is applied
        ' yet.
        If btnFilter.Text = "Filter" Then
            btnFilter.Text = "Remove Filter"
            With RecNavigator1
                ' This narrows the navigator to sales journal rows of the selected customer; for
                ' account 15 the filter ends with "CrAccID = 15".
                .TableParent.Filter = "dr_side=0 And entryScreen='Sales'  AND EntryType='Sales' AND CrAccID = " + cboCrAc.SelectedValue.ToString
                ' SetPARENT is called again after each filter change so obs is rebound to the
                ' journal table keyed on hID.
                .SetPARENT(obs, "journal", "hID")
            End With
        Else
            btnFilter.Text = "Filter"
            With RecNavigator1
                .TableParent.Filter = "dr_side=0 AND entryScreen='Sales'  AND EntryType='Sales'"
                .SetPARENT(obs, "journal", "hID")
            End With
        End If

    End Sub

    Private Sub oAEM1_OnCancel(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnCancel
        ' Clearing both GUIDs keeps a cancelled entry's journal and credit note identifiers from
        ' carrying over to the next add or edit.
        strJournalGUID = ""
        lsCrNoteGUID = ""
    End Sub

    ''' <summary>
    ''' When sal_round is on, this derives TCS, the round-off and the gross total from the amount
    ''' boxes; when it is off, only the gross total is re-summed from the existing round-off and
    ''' TCS.
    ''' </summary>
    Private Sub RoundOff()
        Dim lsCessApplicable As Object = Nothing
        ' T6 of the selected customer's CustomerList row is read before the option check, so the
        ' combo box must hold a value even when rounding is off.
        lsCessApplicable = DataMaster.oSQL.Run.GetValue("SELECT T6 FROM CustomerList WHERE hID = " & cboCrAc.SelectedValue.ToString)
        If ModuleMain1.oOPTION1.sal_round Then
            Dim ldNetAmount As Decimal
            ldNetAmount = Decimal.Zero
            Dim ilRoundOfAmount As Decimal
            ilRoundOfAmount = Decimal.Zero
            ' TCS is set only when T6 holds Y (trimmed, any case); otherwise it is cleared to 0.
            txttcs.Text = 0
            If Not lsCessApplicable Is Nothing Then
                If Len(lsCessApplicable.ToString.Trim) > 0 Then
                    If lsCessApplicable.ToString.Trim.ToUpper = "Y" Then
                        ' The TCS base includes the round-off from the previous run. Example:
                        ' boxes summing to 1000 with TCSpercent 0.1 give 1000 * 0.1 * 0.01 = 0.1.
                        txttcs.Text = ((txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value + txtAdjAmt.Value + txtRoundOffAmt.Value) * ModuleMain1.oOPTION1.TCSpercent) * 0.01
                    End If
                End If
            Else
                txttcs.Text = 0
            End If
            ' The net amount leaves out the old round-off, so the new round-off is measured
            ' against the unrounded total including TCS.
            ldNetAmount = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value + txtAdjAmt.Value + txttcs.Value
            ' Math.Round on a Decimal rounds halves to even. Example: 1234.56 becomes 1235 and the
            ' round-off is 0.44; 1000.50 becomes 1000 and the round-off is -0.50.
            ilRoundOfAmount = Math.Round(ldNetAmount)
            txtRoundOffAmt.Text = ilRoundOfAmount - ldNetAmount
            ' The gross total equals the net amount plus the round-off, which is the rounded
            ' figure, e.g. 1235.
            txtGrossSales.Text = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value + txtAdjAmt.Value + txtRoundOffAmt.Value + txttcs.Value

        Else
            txtGrossSales.Text = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value + txtAdjAmt.Value + txtRoundOffAmt.Value + txttcs.Value
        End If
    End Sub

    Private Sub BtnsResetDynamical()
        Dim lbAdd As Boolean = oAEM1.addmode
        Dim lbEdit As Boolean = oAEM1.editmode
        ' With AddSales, Add is hidden only while editing; without it, Add shows only in add or
        ' edit mode.
        btnAdd.Visible = IIf(LocalUsrRole.AddSales = True, Not lbEdit, lbAdd Or lbEdit)
        ' Edit and Delete stay visible for users with the right; for others they appear only while
        ' add or edit mode is active.
        btnEdit.Visible = IIf(LocalUsrRole.EditSales = True, True, lbAdd Or lbEdit)
        btnDelete.Visible = IIf(LocalUsrRole.DeleteSales = True, True, lbAdd Or lbEdit)
        btnOpenDetails.Enabled = IIf(LocalUsrRole.AddSales = True And LocalUsrRole.EditSales = True, Not lbEdit, False)
        btnFind.Enabled = IIf(LocalUsrRole.FindSales = True, Not lbEdit, False)
        btnPrint.Enabled = IIf(LocalUsrRole.PrintSales = True, Not lbEdit, False)
        btnLedger.Enabled = IIf(LocalUsrRole.PrintAcLedger = True, Not lbEdit, False)
        btnPrintCrNote.Enabled = IIf(LocalUsrRole.AdjustSalesReturn = True Or LocalUsrRole.PrintSalesReturn = True, Not lbEdit, False)
        ' Adjusting a return is possible only while editing an existing sale, never during a new
        ' add.
        btnAdj.Enabled = IIf(LocalUsrRole.AdjustSalesReturn = True, lbEdit And Not lbAdd, False)
        ' De-adjusting also needs a nonzero adjustment amount on the bill.
        btnDeAdjust.Enabled = IIf(LocalUsrRole.AdjustSalesReturn = True And Not txtAdjAmt.Value = 0, lbEdit And Not lbAdd, False)
        btnCashbook.Enabled = Not lbEdit
        btnCustomer.Enabled = Not lbEdit
        btnCrNote.Enabled = Not lbEdit
        If btnCrSlip.Enabled = True Then

        End If

    End Sub
    ''' <summary>
    ''' The bill-wise due rebuild is queued onto the navigator's UI thread, and only when the caller
    ''' is on another thread. On the UI thread the method returns without calling oACC1.
    ''' </summary>
    Private Sub MakeBillWiseDue()
        If RecNavigator1.InvokeRequired Then
            RecNavigator1.BeginInvoke(New Action(Sub()
                                                     oACC1.MakeBillWiseDue(CInt(cboCrAc.SelectedValue))
                                                     ' When lsCrAccGuid differs from the selected
                                                     ' account, the earlier account is rebuilt too;
                                                     ' lsCrAccGuid must then hold a numeric ID, because
                                                     ' it is converted with CInt.
                                                     If lsCrAccGuid <> cboCrAc.SelectedValue Then
                                                         oACC1.MakeBillWiseDue(CInt(lsCrAccGuid))
                                                     End If

                                                 End Sub))
        End If

    End Sub

    ''' <summary>
    ''' Returns the number of days since the current sale's journal row was created, or 0 when there
    ''' is no current row.
    ''' </summary>
    Private Function getDateDifferance() As Integer
        Dim liDays As Integer = 0
        If obs.Current Is Nothing = False Then
            Dim ldCreationDate As Date
            ldCreationDate = DataMaster.oSQL.Run.GetValue("SELECT createTime FROM journal WHERE EntryType='Sales' and journalGUID=" & ModuleMain1.ToSave(obs.Current.Item("journalGUID").ToString))
            ' DateDiff with DateInterval.Day counts calendar-day boundaries, so a row created at
            ' 23:00 yesterday gives 1 at 01:00 today.
            liDays = (DateDiff(DateInterval.Day, ldCreationDate, Now))
        End If
        Return liDays
    End Function

    ''' <summary>
    ''' Sets nLedgerBal and the label from the sum of AccBal.NetBalance for the combo box account.
    ''' </summary>
    Private Sub getLedgerBal()
        If obs.Current Is Nothing = False Then
            Dim lsBal As Object
            Dim nAccId As Integer = 0
            nAccId = CInt(cboCrAc.SelectedValue)

            lsBal = DataMaster.oSQL.Run.GetValue("SELECT SUM(NetBalance) FROM AccBal WHERE accID = " & nAccId.ToString)
            ' A missing or blank sum, such as an account with no AccBal rows, is treated as a
            ' balance of 0.
            If lsBal Is Nothing = False Then
                If Len(lsBal.ToString.Trim) > 0 Then
                    nLedgerBal = Val(lsBal)
                Else
                    nLedgerBal = 0
                End If
            Else
                nLedgerBal = 0
            End If

            ' Zero and positive balances are shown as due; negative ones are shown as an advance
            ' with the sign removed. Example: -1520.6 rounds to -1521 and is shown as "Advance
            ' Ledger Balance : 1521 /-".
            If nLedgerBal >= 0 Then
                lblLedger.Text = "Due Ledger Balance : " & Math.Round(nLedgerBal).ToString & " /-"
            Else
                lblLedger.Text = "Advance Ledger Balance : " & (-1D * Math.Round(nLedgerBal)).ToString & " /-"
            End If
        Else
            ' With no current row the label shows NA and nLedgerBal is reset to 0.
            lblLedger.Text = "Due Ledger Balance : NA"
            nLedgerBal = 0
        End If
    End Sub

End Class
End Namespace
