' Handles the sales form's lookup fields and side buttons: route and customer pickers, record
' search, the ledger report, links to the customer, cash receipt and sales return forms, and
' sales-return adjustment. Most handlers read the sale shown in the obs binding (its CrAccID and
' journalGUID) and write back into form controls, or move RecNavigator1 to another record. The
' customer picker, ShowCustomerList, is opened after the route when ShowCustomerListByRoute is on.
' When that option is off, it is opened after the date instead, and only in add mode. Pending
' sales-return memos for the customer decide whether the adjustment button is offered, both when
' the form is shown and when it is clicked.
Imports HisabSys
Imports HisabSAP
Imports HisabGST.HisabError

Namespace HisabGST
#Region "Class"

Partial Public Class SalesGST
    Inherits HisabSys.oFormBase

#Region "Declarations"

#End Region             'Declarations

#Region "Form"

#Region "Form Specific"
    ''' <summary>
    ''' F4 opens the route master editor modally and then rebinds the route list, so the selected
    ''' route ID is captured first and restored after the rebind.
    ''' </summary>
    Private Sub cboRoute_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles cboRoute.KeyDown
        Dim nAcID As Integer = 0
        ' With nothing selected, nAcID stays 0, which is later turned into an empty selection
        ' rather than a lookup by ID.
        If Me.cboRoute.SelectedItem IsNot Nothing Then
            nAcID = Me.cboRoute.SelectedValue
        Else
            nAcID = 0
        End If

        Try
            If e.KeyCode = Windows.Forms.Keys.F4 Then
                ' The form is dimmed while the modal editor is open and restored to full opacity
                ' once it is disposed.
                Me.Opacity = 0.1
                Dim frm As New ListMaster
                Call frm.ShowDialog()
                Call frm.Dispose()
                frm = Nothing
                Me.Opacity = 1
                ' Only ListMaster rows with underGroupID=2 are loaded, ordered by name, with nm
                ' and hID returned for each row.
                Me.cboRoute.DataSource = DataMaster.oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=2 ORDER BY nm", eConnString.BussinessOrData)
                ' An ID of 0 clears the selection, since no route has that hID to match.
                If nAcID = 0 Then
                    Me.cboRoute.SelectedIndex = -1
                Else
                    Me.cboRoute.SelectedValue = nAcID
                End If
                Me.cboRoute.SelectedValue = nAcID

                Call Me.Refresh()
            End If
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs when the form is first displayed, against the record current in obs at that moment. If
    ''' that sale already has an AdjReferance, the credit-note print button replaces the adjust
    ''' button. Otherwise the adjust button, red label and picture appear only when the customer has
    ''' pending SalesReturn memo rows: a count of 2 shows them, a count of 0 hides them and sets the
    ''' label to black.
    ''' </summary>
    Private Sub SalesMedicineWholsale_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            ' An empty binding skips all of the button logic.
            If obs.Count > 0 Then

                getLedgerBal()

                ' Pending adjustments are SalesReturn memo journals (is_memo=1) on the debit side
                ' with a positive debit amount for this customer; btnAdj_Click repeats the same
                ' count.
                Dim sCount = DataMaster.oSQL.Run.GetValue("SELECT count(hID) FROM journal WHERE EntryType='SalesReturn' AND dr_side=1 AND dr_amt>0 AND is_memo=1 AND CrAccID = " + obs.Current("CrAccID").ToString())
                Dim lsAdjReference = DataMaster.oSQL.Run.GetValue("SELECT AdjReferance FROM journalDetails WHERE journalGUID = " + oLIB.Strings.ToSave(obs.Current("journalGUID").ToString()))
                ' The reference is trimmed first, so a whitespace-only AdjReferance counts as no
                ' reference.
                If Len(lsAdjReference.ToString.Trim) > 0 Then
                    Me.btnPrintCrNote.Visible = True
                    Me.btnAdj.Visible = False
                Else
                    Me.btnPrintCrNote.Visible = False
                    If sCount > 0 Then
                        Me.btnAdj.Visible = True
                        Me.lblAdjust.ForeColor = Color.Red
                        Me.PictureBox1.Visible = True
                    Else
                        Me.btnAdj.Visible = False
                        Me.lblAdjust.ForeColor = Color.Black
                        Me.PictureBox1.Visible = False
                    End If
                End If
            End If

        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
        ' A separate Try lets the detail rows still load even if the button logic above raised an
        ' error.
        Try
            If obs.Count > 0 Then
                ' obs1 is bound to the journalDetails rows of the current sale, matched on its
                ' GUID.
                obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM journalDetails WHERE journalGUID = " + oLIB.Strings.ToSave(obs.Current("journalGUID").ToString()))
            End If

        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the route combo always opens the customer picker and applies the returned account
    ''' ID. Name and address are filled, and focus moves to btnEdit, only when
    ''' ShowCustomerListByRoute is on.
    ''' </summary>
    Private Sub cboRoute_Validated(sender As Object, e As System.EventArgs) Handles cboRoute.Validated
        Try
            Dim nTmp As Integer = 0

            nTmp = Me.ShowCustomerList

            ' A result of 0 or less means no customer was chosen, so the selection is cleared.
            If nTmp > 0 Then
                Me.cboCrAc.SelectedValue = nTmp
            Else
                Me.cboCrAc.SelectedIndex = -1
            End If
            If oOPTION1.ShowCustomerListByRoute = True Then

                If Me.cboCrAc.SelectedIndex > -1 Then
                    Me.txtName.Text = CType(DataMaster.oSQL.Run.GetValue("SELECT nm FROM AccountsList WHERE hID = " + Me.cboCrAc.SelectedValue.ToString, eConnString.BussinessOrData), String)
                    Dim result As Object = DataMaster.oSQL.Run.GetValue("SELECT identifier FROM AccountsList WHERE hID = " + Me.cboCrAc.SelectedValue.ToString, eConnString.BussinessOrData)
                    ' The account's identifier column is used as the address, and an empty value
                    ' blanks the field.
                    If result.ToString.Length > 0 Then Me.txtAddress.Text = result.ToString Else Me.txtAddress.Text = ""
                End If
                Me.btnEdit.Select()
            End If

        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The permission check runs before any dialog or query, so an unauthorised user sees only the
    ''' message.
    ''' </summary>
    Private Sub btnFind_Click(sender As System.Object, e As System.EventArgs) Handles btnFind.Click
        If LocalUsrRole.FindSales = False Then
            MessageBox.Show("You are not authorised to find sales")
            Return
        End If
        Try
            ' Widths follow the CaptionList order; the ID column has width 0, which hides hID
            ' while it is still returned as the chosen value.
            ZENVAREX.Dialogs.ListBrow.WindowSize = New Size(920, 500)
            ZENVAREX.Dialogs.ListBrow.CaptionList = "Voucher,Date,Amount,Name,Address,ID"
            ZENVAREX.Dialogs.ListBrow.WidthList = "100,100,100,300,300,0"
            ZENVAREX.Dialogs.ListBrow.CloseSupportForFilteredBlank = True
            ZENVAREX.Dialogs.ListBrow.BinarySearch = True
            ' The list reuses RecNavigator1's parent filter, so it offers only the rows the
            ' navigator is currently filtered to, in date and voucher order.
            Dim sSQL As String = "SELECT voucher_id,journal_dt,dr_amt,CrAccNm,CrAccIdentifier,hID FROM AccountsLedger WHERE " + Me.RecNavigator1.TableParent.Filter + " ORDER BY journal_dt,voucher_no"

            Dim VarMember As String = "hID"
            Dim VarDisplay As String = "CrAccNm"
            Dim VarCaption As String = "Sales List"
            Dim nRet As Object
            ' The chosen row's hID (VarMember) comes back, or Nothing if the dialog returns no
            ' value; Nothing or a value of 0 or less leaves the navigator where it is.
            nRet = ZENVAREX.Dialogs.ListBrow.Show(sSQL, VarMember, VarDisplay, VarCaption, , 3)
            If nRet IsNot Nothing Then
                If nRet > 0 Then
                    With Me.RecNavigator1
                        .GotoID(nRet)
                    End With
                End If
            End If
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The right-button variant of the search drops the address column and displays voucher_id
    ''' instead of the customer name.
    ''' </summary>
    Private Sub btnFind_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles btnFind.MouseDown
        If e.Button = MouseButtons.Right Then
            Try
                ZENVAREX.Dialogs.ListBrow.WindowSize = New Size(620, 500)
                ZENVAREX.Dialogs.ListBrow.CaptionList = "Voucher,Date,Amount,Name,ID"
                ZENVAREX.Dialogs.ListBrow.WidthList = "100,100,100,300,0"
                ZENVAREX.Dialogs.ListBrow.CloseSupportForFilteredBlank = True
                ZENVAREX.Dialogs.ListBrow.BinarySearch = True
                Dim sSQL As String = "SELECT voucher_id,journal_dt,dr_amt,CrAccNm,hID FROM AccountsLedger WHERE " + Me.RecNavigator1.TableParent.Filter + " ORDER BY journal_dt,voucher_no"

                Dim VarMember As String = "hID"
                Dim VarDisplay As String = "voucher_id"
                Dim VarCaption As String = "Sales List by Voucher"
                Dim nRet As Object
                nRet = ZENVAREX.Dialogs.ListBrow.Show(sSQL, VarMember, VarDisplay, VarCaption, , 3)
                If nRet IsNot Nothing Then
                    If nRet > 0 Then
                        With Me.RecNavigator1
                            .GotoID(nRet)
                        End With
                    End If
                End If
            Catch ex As Exception
                Call clsCommon.ShowError(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns the account ID picked in a modal list for the current route: StudentListRoute when
    ''' BusinessType converts to 10, otherwise CustomerListRoute, both opened in "Sales" mode. Any
    ''' exception is shown and 0 is returned, which both callers treat as no customer.
    ''' </summary>
    Private Function ShowCustomerList() As Integer
        If CDbl(oOPTION1.BusinessType) = 10 Then
            Try
                Dim frm As New StudentListRoute
                frm.myRouteID = Me.cboRoute.SelectedValue
                frm.myEntryMode = "Sales"
                Call frm.ShowDialog()
                Call frm.Close()
                ' myChoice is read after Close and before Dispose, while the form object still holds the value.
                ShowCustomerList = frm.myChoice
                Call frm.Dispose()
            Catch ex As Exception
                Call clsCommon.ShowError(ex)
                ShowCustomerList = 0
            End Try
        Else
            Try
                Dim frm As New CustomerListRoute
                frm.myRouteID = Me.cboRoute.SelectedValue
                frm.myEntryMode = "Sales"
                Call frm.ShowDialog()
                Call frm.Close()
                ShowCustomerList = frm.myChoice
                Call frm.Dispose()
            Catch ex As Exception
                Call clsCommon.ShowError(ex)
                ShowCustomerList = 0
            End Try
        End If
    End Function

    ''' <summary>
    ''' Only in add mode and only when route-based listing is off, leaving the date field opens the
    ''' customer picker. This way the customer is chosen after the date instead of after the route,
    ''' and the name and address fill mirrors cboRoute_Validated.
    ''' </summary>
    Private Sub dtJournalDt_Validated(sender As Object, e As System.EventArgs) Handles dtJournalDt.Validated

        Try
            If oAEM1.addmode Then
                If oOPTION1.ShowCustomerListByRoute = False Then
                    Dim nTmp As Integer = 0
                    nTmp = Me.ShowCustomerList

                    If nTmp > 0 Then
                        Me.cboCrAc.SelectedValue = nTmp
                    Else
                        Me.cboCrAc.SelectedIndex = -1
                    End If

                    If Me.cboCrAc.SelectedIndex > -1 Then
                        Me.txtName.Text = CType(DataMaster.oSQL.Run.GetValue("SELECT nm FROM AccountsList WHERE hID = " + Me.cboCrAc.SelectedValue.ToString, eConnString.BussinessOrData), String)
                        Dim result As Object = DataMaster.oSQL.Run.GetValue("SELECT identifier FROM AccountsList WHERE hID = " + Me.cboCrAc.SelectedValue.ToString, eConnString.BussinessOrData)
                        If result.ToString.Length > 0 Then Me.txtAddress.Text = result.ToString Else Me.txtAddress.Text = ""
                    End If
                    Me.btnEdit.Select()
                End If
            End If
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Needs print permission and a current sale with a positive CrAccID. Opening figures sum
    ''' AccountsLedger rows with DrAccID equal to that customer dated strictly before the from date,
    ''' and closing figures sum rows up to and including the to date. An entry dated exactly on the
    ''' from date is therefore out of the opening figures but inside the closing ones.
    ''' </summary>
    Private Sub btnLedger_Click(sender As System.Object, e As System.EventArgs) Handles btnLedger.Click
        If LocalUsrRole.PrintAcLedger = False Then
            MessageBox.Show("You are not authorised to print ledger")
            Return
        End If
        If Me.obs.Count > 0 Then
            If Me.obs.Current("CrAccID") <= 0 Then Return
        Else
            Return
        End If
        Try

            Dim dMyFromDt As Date = oOPTION1.MyFromDt
            Dim dMyToDt As Date = oOPTION1.MyToDt
            Call ZENVAREX.DialogTo.Periodx(dMyFromDt, dMyToDt, ePeriodSpan.OpenToClose, , , True)
            ' Whatever the date variables hold after the period dialog is stored as the new
            ' default period.
            oOPTION1.SetMyPeriod(dMyFromDt, dMyToDt)

            Dim nOpDrAmt As Decimal = 0
            ' SUM over no rows returns an empty database value whose text is blank, so the length
            ' check keeps the default of 0 instead of converting it.
            Dim nOp As Object = DataMaster.oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE DrAccID = " + Me.obs.Current("CrAccID").ToString + " AND journal_dt < " + oLIB.Dates.ToSaveSql(dMyFromDt))
            If nOp IsNot Nothing Then
                If nOp.ToString.Length > 0 Then nOpDrAmt = CType(nOp, Decimal)
            End If
            Dim nOpDrAmtAdv As Decimal = 0
            ' dr_side=1 and dr_side=0 split dr_amt into debit-side and credit-side totals; the
            ' same split is repeated below for the closing figures.
            Dim nOp1 As Object = DataMaster.oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " + Me.obs.Current("CrAccID").ToString + " AND dr_side=1 AND journal_dt < " + oLIB.Dates.ToSaveSql(dMyFromDt))
            If nOp1 IsNot Nothing Then
                If nOp1.ToString.Length > 0 Then nOpDrAmtAdv = CType(nOp1, Decimal)
            End If

            Dim nOpCrAmtAdv As Decimal = 0
            Dim nOp2 As Object = DataMaster.oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " + Me.obs.Current("CrAccID").ToString + " AND dr_side=0 AND journal_dt < " + oLIB.Dates.ToSaveSql(dMyFromDt))
            If nOp2 IsNot Nothing Then
                If nOp2.ToString.Length > 0 Then nOpCrAmtAdv = CType(nOp2, Decimal)
            End If

            Dim nCls As Decimal = 0
            Dim c As Object = DataMaster.oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE DrAccID = " + Me.obs.Current("CrAccID").ToString + " AND journal_dt <= " + oLIB.Dates.ToSaveSql(dMyToDt))
            If c IsNot Nothing Then
                If c.ToString.Length > 0 Then nCls = CType(c, Decimal)
            End If

            Dim nClsDrAmt As Decimal = 0
            Dim c1 As Object = DataMaster.oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " + Me.obs.Current("CrAccID").ToString + " AND dr_side=1 AND journal_dt <= " + oLIB.Dates.ToSaveSql(dMyToDt))
            If c1 IsNot Nothing Then
                If c1.ToString.Length > 0 Then nClsDrAmt = CType(c1, Decimal)
            End If

            Dim nClsCrAmt As Decimal = 0
            Dim c2 As Object = DataMaster.oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " + Me.obs.Current("CrAccID").ToString + " AND dr_side=0 AND journal_dt <= " + oLIB.Dates.ToSaveSql(dMyToDt))
            If c2 IsNot Nothing Then
                If c2.ToString.Length > 0 Then nClsCrAmt = CType(c2, Decimal)
            End If

            ' The report parameters are positional, so adding or reordering entries changes which
            ' value lands in each later slot.
            Dim lsPara As New ArrayList
            ' Despite the names, nRoute and lsRoute are read from the customer combo cboCrAc, not
            ' from cboRoute.
            Dim nRoute As Integer = CType(Me.cboCrAc.SelectedValue, Integer)
            Dim lsRoute As String = Me.cboCrAc.Text
            lsPara.Add(dMyFromDt)
            lsPara.Add(dMyToDt)
            lsPara.Add(lsRoute)
            ' The identifier here is read from acclist, unlike the AccountsList lookups in the
            ' validation handlers.
            Dim result As Object = DataMaster.oSQL.Run.GetValue("SELECT identifier FROM acclist WHERE hID = " + Me.obs.Current("CrAccID").ToString)
            lsPara.Add(result)
            lsPara.Add(nOpDrAmt)
            lsPara.Add(nCls)
            lsPara.Add(nClsDrAmt)
            lsPara.Add(nClsCrAmt)
            lsPara.Add(nOpDrAmtAdv)
            lsPara.Add(nOpCrAmtAdv)
            lsPara.Add(nRoute)
            Dim xCrystal As sCrystalAttribs = Nothing
            ' Defaults are set on the report settings first, then the title and group-tree options
            ' are overridden.
            xCrystal.SetDefault()
            xCrystal.WinTitle = "Accounts Books"
            xCrystal.DisplayGroupTree = False
            xCrystal.ShowGroupTreeButton = False
            Reports.Preview("RepoAccountsLedgerSummaryByVoucherID.rpt", xCrystal, , lsPara)

            Call Me.Focus()

        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the customer master modally with the form dimmed; no combo is rebound afterwards, the
    ''' form is only repainted.
    ''' </summary>
    Private Sub CButton1_Click(sender As System.Object, e As System.EventArgs) Handles btnCustomer.Click
        Try
            Me.Opacity = 0.1
            Dim frm As New frmCustomer
            Call frm.ShowDialog()
            Call frm.Dispose()
            Me.Opacity = 1
            Call Me.Refresh()
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the cash receipt form preset to the current sale's customer, then calls getLedgerBal
    ''' again after the dialog closes.
    ''' </summary>
    Private Sub btnCashbook_Click(sender As System.Object, e As System.EventArgs) Handles btnCashbook.Click
        If Me.obs.Count > 0 Then
            If Me.obs.Current("CrAccID") <= 0 Then Return
        Else
            Return
        End If

        Try
            Me.Opacity = 0.1
            Dim frm As New CashbookReceiveNew

            frm.myCustomerID = Me.obs.Current("CrAccID")

            Call frm.ShowDialog()
            Call frm.Dispose()
            Me.Opacity = 1

            Call Me.Focus()
            getLedgerBal()

        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the sales return form for the current customer; here the ID is passed as text, whereas
    ''' the cashbook form gets the raw field value.
    ''' </summary>
    Private Sub btnCrNote_Click(sender As System.Object, e As System.EventArgs) Handles btnCrNote.Click

        If Me.obs.Count > 0 Then
            If Me.obs.Current("CrAccID") <= 0 Then Return
        Else
            Return
        End If
        Try
            Dim frm As New frmSalesReturnMedicineWholeSale

            frm.myCustomerID = Me.obs.Current("CrAccID").ToString

            Call frm.ShowDialog()
            Call frm.Dispose()
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Needs adjust permission and a current customer with pending SalesReturn memos. The user
    ''' picks one pending credit note from a lookup list, and its GUID loads the matching journal
    ''' row into obsPendingCrNote. The adjustment amount is the negated grossamt, so a note of 500
    ''' yields -500. The note's GUID is kept in the form field lsCrNoteGUID.
    ''' </summary>
    Private Sub btnAdj_Click(sender As System.Object, e As System.EventArgs) Handles btnAdj.Click
        If LocalUsrRole.AdjustSalesReturn = False Then
            MessageBox.Show("You are not authorised to adjust return")
            Return
        End If

        If Me.obs.Count > 0 Then
            If Me.obs.Current("CrAccID") <= 0 Then Return
        Else
            Return
        End If
        Try
            Dim lsValue As String = ""
            Dim nPendAdjCount As Object
            nPendAdjCount = DataMaster.oSQL.Run.GetValue("SELECT count(hID) FROM journal WHERE EntryType='SalesReturn' AND dr_side=1 AND dr_amt>0 AND is_memo=1 AND CrAccID = " + Me.obs.Current("CrAccID").ToString)
            ' nPendAdjCount is an Object, so this comparison is resolved at run time against the
            ' returned count.
            If nPendAdjCount > 0 Then

                lsValue = oLookList1.lookList_PendingAdjustmentWithGST(Me.obs.Current("CrAccID"))

                Me.obsPendingCrNote.DataSource = DataMaster.oSQL.openQuery("SELECT JournalGUID,journal_dt,voucher_id,dr_amt FROM journal WHERE EntryType='SalesReturn' AND journal.dr_side=1 AND JournalGUID= " + oLIB.Strings.ToSave(lsValue))

                Dim result As Object = DataMaster.oSQL.Run.GetValue("SELECT grossamt FROM journalDetails WHERE JournalGUID = " + oLIB.Strings.ToSave(lsValue).ToString())

                Me.txtAdjAmt.Text = -1 * result
                ' The date part is the journal date converted to text with CStr, so it follows the
                ' current culture's date format.
                Me.txtAdjustment.Text = "Adj. Cr Note " + Me.obsPendingCrNote.Current("voucher_id").ToString + " Dated : " + CStr(CType(Me.obsPendingCrNote.Current("journal_dt"), Date))
                Me.lsCrNoteGUID = Me.obsPendingCrNote.Current("JournalGUID").ToString
            Else
                MessageBox.Show("No Pending Adjustment")
            End If
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try

        ' Runs after the Try in every case, including errors and no pending notes, returning focus
        ' to the form.
        Call Me.[Select]()
    End Sub

#End Region             'Form Specific

#Region "Print"

#End Region             'Print

#End Region             'Form
End Class
#End Region             'Class
End Namespace
