' Handles editing of an existing service-outward sales journal and the side actions around it on
' the service-provider form. EditSales reads the form fields and the current journal row of obs
' and sends them to usp_EditPurchaseSale, showing any message the procedure returns. When the form
' is shown, the current journal's detail rows and service lines are loaded and the tax box is
' filled from their totals. Other handlers open the ledger report, cashbook, customer and
' route-list dialogs, and keep the route, customer, name and address fields in step. RoundOff,
' user rights and cost-centre visibility adjust controls from the form values and option settings.
Imports DevExpress.XtraReports.UI
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabGST.HisabError

Namespace HisabGST
Partial Public Class frmServiceProvide
    Inherits HisabSys.oFormBase


    'Edit Sales
    Private Sub EditSales()
        ' Builds every parameter of usp_EditPurchaseSale from the form and the current obs row,
        ' runs the procedure, then reads the outcome back from the same list; any exception, such
        ' as a missing selection, ends in clsCommon.ShowError and nothing is sent.
        Try

            ' With no route chosen, route 77 is selected so @ID1 always carries a value.
            If cboRoute.SelectedIndex = -1 Then
                cboRoute.SelectedValue = 77
            End If
            ' The list comes from MkParam3Collection before the inputs are appended; its entries
            ' at index 0 and 2 are read back after the procedure runs.
            Dim lstParam As List(Of System.Data.SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)

            Dim prJournalDt As System.Data.SqlClient.SqlParameter
            ' ToLongDateString drops the time, so only the date part of the picker reaches
            ' @journal_dt.
            prJournalDt = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.DateTime, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)

            Dim prVoucherID As System.Data.SqlClient.SqlParameter
            prVoucherID = oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.VarChar, txtVouNum.Text, ParameterDirection.Input)

            Dim prVoucherType As System.Data.SqlClient.SqlParameter
            prVoucherType = oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "ServiceOutward", ParameterDirection.Input)

            Dim prRemarks As System.Data.SqlClient.SqlParameter
            prRemarks = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)

            Dim prDrAccount As System.Data.SqlClient.SqlParameter
            ' The debit side is always account id 47, whatever is on the form; the credit side is
            ' the selected customer.
            prDrAccount = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 47, ParameterDirection.Input)
            Dim prCrAccount As System.Data.SqlClient.SqlParameter
            ' SelectedValue.ToString throws when no customer is selected, so the edit stops in the
            ' Catch block.
            prCrAccount = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue.ToString, ParameterDirection.Input)

            Dim prDrAmount As System.Data.SqlClient.SqlParameter
            prDrAmount = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Text, ParameterDirection.Input)

            Dim prDrSide As System.Data.SqlClient.SqlParameter
            ' dr_side is sent as 0 here; the ledger report below sums dr_side 0 and dr_side 1 rows
            ' separately.
            prDrSide = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)

            Dim prSourceModule As System.Data.SqlClient.SqlParameter
            prSourceModule = oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "ServiceOutward", ParameterDirection.Input)

            Dim prAddDescription As System.Data.SqlClient.SqlParameter
            prAddDescription = oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.Char, txtAddDescription.Text.ToString.Trim, ParameterDirection.Input)

            Dim prLessDescription As System.Data.SqlClient.SqlParameter
            prLessDescription = oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.Char, txtLessDescription.Text.ToString.Trim, ParameterDirection.Input)

            Dim prEditby As System.Data.SqlClient.SqlParameter
            prEditby = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)

            Dim prAddAmt As System.Data.SqlClient.SqlParameter
            prAddAmt = oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, txtAddAmt.Value.ToString, ParameterDirection.Input)

            Dim prLessAmt As System.Data.SqlClient.SqlParameter
            prLessAmt = oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, txtLessAmt.Value.ToString, ParameterDirection.Input)

            Dim prRoundOffAmt As System.Data.SqlClient.SqlParameter
            prRoundOffAmt = oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, txtRoundOffAmt.Value.ToString, ParameterDirection.Input)

            Dim prTaxAmt As System.Data.SqlClient.SqlParameter
            prTaxAmt = oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, txtVAT.Text, ParameterDirection.Input)
            'Additional Textbox
            Dim prRouteID As System.Data.SqlClient.SqlParameter
            ' SelectedValue is never empty here because of the route default set at the start.
            prRouteID = oSQL.Paramertic.MkParam("@ID1", SqlDbType.Int, cboRoute.SelectedValue, ParameterDirection.Input)

            Dim prName As System.Data.SqlClient.SqlParameter
            prName = oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, txtName.Text, ParameterDirection.Input)

            Dim prAddress As System.Data.SqlClient.SqlParameter
            prAddress = oSQL.Paramertic.MkParam("@T11", SqlDbType.VarChar, txtAddress.Text, ParameterDirection.Input)

            Dim prIsMemo As System.Data.SqlClient.SqlParameter
            prIsMemo = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)

            Dim prAdjDescription As System.Data.SqlClient.SqlParameter
            ' The adjustment fields, @T2, @T3, @D2, @N2 and @ID2 are not on this form and are sent
            ' as empty strings, zero or Nothing.
            prAdjDescription = oSQL.Paramertic.MkParam("@AdjDescription", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim prAdjAmt As System.Data.SqlClient.SqlParameter
            prAdjAmt = oSQL.Paramertic.MkParam("@AdjAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prAdjReferance As System.Data.SqlClient.SqlParameter
            prAdjReferance = oSQL.Paramertic.MkParam("@AdjReferance", SqlDbType.Char, "", ParameterDirection.Input)

            Dim prCessAmt As System.Data.SqlClient.SqlParameter
            prCessAmt = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCess.Value.ToString, ParameterDirection.Input)
            ' The GUID of the current obs row decides which journal the procedure edits, so obs
            ' must have a current row.
            Dim prJGuid As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, obs.Current("journalGUID").ToString, ParameterDirection.Input)

            Dim CT3 As System.Data.SqlClient.SqlParameter
            CT3 = oSQL.Paramertic.MkParam("@T2", SqlDbType.VarChar, "", ParameterDirection.Input)


            Dim CT4 As System.Data.SqlClient.SqlParameter
            CT4 = oSQL.Paramertic.MkParam("@T3", SqlDbType.VarChar, "", ParameterDirection.Input)

            Dim prD2 As System.Data.SqlClient.SqlParameter
            prD2 = oSQL.Paramertic.MkParam("@D2", SqlDbType.NVarChar, Nothing, ParameterDirection.Input)

            Dim prN2 As System.Data.SqlClient.SqlParameter
            prN2 = oSQL.Paramertic.MkParam("@N2", SqlDbType.Decimal, 0, ParameterDirection.Input)

            Dim prID2 As System.Data.SqlClient.SqlParameter
            prID2 = oSQL.Paramertic.MkParam("@ID2", SqlDbType.Int, 0, ParameterDirection.Input)

            Dim prID3 As System.Data.SqlClient.SqlParameter
            prID3 = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)
            ' @ID3 stays 0 when no cost centre is selected or the value is below 1; only a
            ' positive id is passed through.
            If cboCostCentre.SelectedValue Is Nothing Then
            ElseIf cboCostCentre.SelectedValue < 1 Then
                prID3 = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)
            Else
                prID3 = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, cboCostCentre.SelectedValue, ParameterDirection.Input)
            End If

            lstParam.Add(prJournalDt)
            lstParam.Add(prVoucherID)
            lstParam.Add(prVoucherType)

            lstParam.Add(prRemarks)

            lstParam.Add(prDrAccount)
            lstParam.Add(prCrAccount)

            lstParam.Add(prDrAmount)
            lstParam.Add(prDrSide)

            lstParam.Add(prSourceModule)
            lstParam.Add(prAddDescription)
            lstParam.Add(prLessDescription)

            lstParam.Add(prEditby)
            lstParam.Add(prAddAmt)
            lstParam.Add(prLessAmt)
            lstParam.Add(prRoundOffAmt)
            lstParam.Add(prTaxAmt)
            lstParam.Add(prRouteID)
            lstParam.Add(prName)
            lstParam.Add(prAddress)
            lstParam.Add(prIsMemo)
            lstParam.Add(prAdjDescription)
            lstParam.Add(prAdjAmt)
            lstParam.Add(prAdjReferance)
            lstParam.Add(prCessAmt)
            lstParam.Add(prJGuid)
            lstParam.Add(CT3)
            lstParam.Add(CT4)
            lstParam.Add(prD2)
            lstParam.Add(prN2)
            lstParam.Add(prID2)
            lstParam.Add(prID3)

            oSQL.Paramertic.RunStored("usp_EditPurchaseSale", eConnString.BussinessOrData, lstParam, -100)

            ' A SqlBoolean False at index 0 means the edit failed, and the text at index 2 is
            ' shown to the user; a true result needs no further action.
            If CType(lstParam(0).SqlValue, System.Data.SqlTypes.SqlBoolean) = System.Data.SqlTypes.SqlBoolean.False Then
                MessageBox.Show(lstParam(2).Value.ToString)
            Else

            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the list master, then reloads the routes and restores the route that was selected
    ''' before, or clears the choice when there was none.
    ''' </summary>
    Private Sub lblRoute_DoubleClick(sender As Object, e As EventArgs) Handles lblRoute.DoubleClick
        Dim intRouteID As Integer = 0
        If cboRoute.SelectedItem IsNot Nothing Then
            intRouteID = cboRoute.SelectedValue
        Else
            intRouteID = 0
        End If

        Try
            ' The form is dimmed to 0.1 opacity while the modal dialog is open, and returned to 1
            ' after it closes.
            Me.Opacity = 0.1
            Dim frm As New ListMaster
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
            Me.Opacity = 1
            ' Only ListMaster rows with underGroupID 2, sorted by name, are offered as routes; the
            ' new DataSource resets the selection, which is why the saved id is restored next.
            cboRoute.DataSource = oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=2 ORDER BY nm", eConnString.BussinessOrData, -100)
            If intRouteID = 0 Then
                cboRoute.SelectedIndex = -1
            Else
                cboRoute.SelectedValue = intRouteID
            End If
            cboRoute.SelectedValue = intRouteID
            Me.Refresh()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Turns the sales buttons on or off from the user's role; the open-details button follows the
    ''' add-sales right.
    ''' </summary>
    Private Sub UserPrevilage()
        'Sales Module
        btnAdd.Enabled = LocalUsrRole.AddSales
        btnOpenDetails.Enabled = LocalUsrRole.AddSales
        btnEdit.Enabled = LocalUsrRole.EditSales
        btnDelete.Enabled = LocalUsrRole.DeleteSales
        btnFind.Enabled = LocalUsrRole.FindSales
    End Sub


    ''' <summary>
    ''' Shows the customer picker filtered by the current route in "Sales" mode and returns the
    ''' picked value, or Nothing if an error is shown.
    ''' </summary>
    Private Function ShowCustomerList() As String
        Try

            Dim frm As New CustomerListRoute
            frm.myRouteID = cboRoute.SelectedValue
            frm.myEntryMode = "Sales"
            frm.ShowDialog()
            frm.Close()
            ' myChoice is read after Close but before Dispose, while the form object is still
            ' usable.
            Dim strChoice As String = frm.myChoice
            frm.Dispose()
            Return strChoice
        Catch ex As Exception
            clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function

#Region "Purchase Open Details"

    ''' <summary>
    ''' Loads the journal details and service lines of the current journal and sets the tax box from
    ''' their totals; nothing happens when obs is empty.
    ''' </summary>
    Private Sub frmServiceProvide_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            If obs.Count > 0 Then

                obs1.DataSource = oSQL.openQuery("SELECT * FROM journalDetails WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), -100)
                DataGridView1.DataSource = oSQL.openQuery("select nm AS 'Item',batch AS 'Remarks',qty AS 'Quantity',billrate AS 'Rate',taxAmt AS 'Tax',netAmt AS 'Net Amount' from ServiceLedger WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & " ORDER BY hID", eConnString.BussinessOrData, -100)

                Dim ob As Object = oSQL.Run.GetValue("SELECT SUM(netAmt) FROM ServiceLedger WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), eConnString.BussinessOrData)
                ' SUM over no rows gives a null, whose text is empty, so this tells whether the
                ' journal has any service lines.
                If ob.ToString.Length > 0 Then
                    obsItemTran.DataSource = oSQL.openQuery("SELECT SUM(NetAmt) AS SalesAmt,SUM(TaxAmt) AS VAT FROM ServiceLedger WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), -100)
                    ' Which tax figure is used depends on the business type: for the four listed
                    ' types a SaleTaxType of 1 forces tax to 0, TexMart always takes the summed
                    ' tax, and any other type leaves txtVAT unchanged.
                    Select Case System.Convert.ToInt32(oOPTION1.BusinessType)
                        Case eBusinessTypes.KiranaStore, eBusinessTypes.LiquorVends, eBusinessTypes.Paint, eBusinessTypes.Medical
                            If oOPTION1.SaleTaxType = 1 Then
                                txtVAT.Text = 0
                            Else
                                txtVAT.Text = obsItemTran.Current("VAT")
                            End If
                        Case eBusinessTypes.TexMart
                            txtVAT.Text = obsItemTran.Current("VAT")
                    End Select
                Else
                    ' WHERE 1=0 returns no rows but keeps the SalesAmt and VAT columns, so the
                    ' bound controls still find their fields.
                    obsItemTran.DataSource = oSQL.openQuery("SELECT SUM(NetAmt) AS SalesAmt,SUM(TaxAmt) AS VAT FROM ServiceLedger WHERE 1=0", -100)
                    txtVAT.Text = 0
                End If


            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Prints the account ledger for the current journal's customer after a rights check; it leaves
    ''' when obs is empty or CrAccID is 0 or below.
    ''' </summary>
    Private Sub btnLedger_Click(sender As Object, e As EventArgs) Handles btnLedger.Click

        If Not LocalUsrRole.PrintAcLedger Then
            MessageBox.Show("You are not authorised to print ledger")
            Exit Sub
        End If
        If obs.Count > 0 Then
            If obs.Current("CrAccID") <= 0 Then Exit Sub
        Else
            Exit Sub
        End If

        Try

            Dim fromDt As Date = oOPTION1.MyFromDt
            Dim toDt As Date = oOPTION1.MyToDt
            ' fromDt and toDt start from the stored period, are passed to the period dialog, and
            ' then handed to SetMyPeriod.
            ZENVAREX.DialogTo.Periodx(fromDt, toDt, ePeriodSpan.DefaultToDefault, eSpanRestrict.NoRestrict, True, True)
            oOPTION1.SetMyPeriod(fromDt, toDt)

            '1. Calculate OpeningBalance.
            Dim obOPDr As Object
            ' Opening figures sum rows strictly before fromDt; closing figures below use
            ' journal_dt up to and including toDt.
            obOPDr = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE DrAccID = " & obs.Current("CrAccID").ToString & " AND journal_dt < " & oLIB.Dates.ToSaveSql(fromDt))
            Dim decOpeningBalance As Decimal = 0
            ' GetValue may return Nothing or a null that prints as empty; either leaves the
            ' balance at 0 instead of failing in CDec.
            If obOPDr IsNot Nothing Then
                If obOPDr.ToString.Length > 0 Then
                    decOpeningBalance = CDec(obOPDr)
                End If
            End If
            Dim obOPDrCash As Object
            Dim decOpeningBalanceCashDr As Decimal = 0
            ' dr_side 1 and dr_side 0 are summed separately, so with rows of 300 on side 1 and 200
            ' on side 0 the two opening figures are 300 and 200.
            obOPDrCash = oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & obs.Current("CrAccID").ToString & " AND dr_side=1 AND journal_dt < " & oLIB.Dates.ToSaveSql(fromDt))
            If obOPDrCash IsNot Nothing Then
                If obOPDrCash.ToString.Length > 0 Then
                    decOpeningBalanceCashDr = CDec(obOPDrCash)
                End If
            End If

            Dim obOPDrBank As Object
            Dim decOpeningBalanceBankDr As Decimal = 0
            obOPDrBank = oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & obs.Current("CrAccID").ToString & " AND dr_side=0 AND journal_dt < " & oLIB.Dates.ToSaveSql(fromDt))
            If obOPDrBank IsNot Nothing Then
                If obOPDrBank.ToString.Length > 0 Then
                    decOpeningBalanceBankDr = CDec(obOPDrBank)
                End If
            End If

            Dim obClDr As Object
            obClDr = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE DrAccID = " & obs.Current("CrAccID").ToString & " AND journal_dt <= " & oLIB.Dates.ToSaveSql(toDt))
            Dim mblnClbalanceDrSummed As Decimal = 0
            If obClDr IsNot Nothing Then
                If obClDr.ToString.Length > 0 Then
                    mblnClbalanceDrSummed = CDec(obClDr)
                End If
            End If

            Dim obClDrCash As Object
            Dim mblnClbalanceDrCashSummed As Decimal = 0
            obClDrCash = oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & obs.Current("CrAccID").ToString & " AND dr_side=1 AND journal_dt <= " & oLIB.Dates.ToSaveSql(toDt))
            If obClDrCash IsNot Nothing Then
                If obClDrCash.ToString.Length > 0 Then
                    mblnClbalanceDrCashSummed = CDec(obClDrCash)
                End If
            End If


            Dim obClDrBank As Object
            Dim mblnClbalanceDrBankSummed As Decimal = 0
            obClDrBank = oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & obs.Current("CrAccID").ToString & " AND dr_side=0 AND journal_dt <= " & oLIB.Dates.ToSaveSql(toDt))
            If obClDrBank IsNot Nothing Then
                If obClDrBank.ToString.Length > 0 Then
                    mblnClbalanceDrBankSummed = CDec(obClDrBank)
                End If
            End If

            ' The report receives eleven values in this order: period start and end, account name,
            ' identifier, opening total, closing total, closing side 1 and side 0, opening side 1
            ' and side 0, then the account id.
            Dim arr As New ArrayList
            ' Name and id here come from cboCrAc, while the balances and identifier above use
            ' CrAccID of the current obs row.
            Dim intCrAccID As Integer = cboCrAc.SelectedValue
            Dim ACName As String = cboCrAc.Text
            arr.Add(fromDt)
            arr.Add(toDt)
            arr.Add(ACName)
            Dim obIden As Object = oSQL.Run.GetValue("SELECT identifier FROM acclist WHERE hID = " & obs.Current("CrAccID").ToString)
            arr.Add(obIden)
            arr.Add(decOpeningBalance)
            arr.Add(mblnClbalanceDrSummed)
            arr.Add(mblnClbalanceDrCashSummed)
            arr.Add(mblnClbalanceDrBankSummed)

            arr.Add(decOpeningBalanceCashDr)
            arr.Add(decOpeningBalanceBankDr)
            arr.Add(intCrAccID)

            Dim oCrx As New sCrystalAttribs
            oCrx.SetDefault()
            oCrx.WinTitle = "Accounts Books"
            oCrx.DisplayGroupTree = False
            oCrx.ShowGroupTreeButton = False

            ' Shows the ledger summary report with the group tree hidden, then returns focus to
            ' this form.
            HisabSAP.Reports.Preview("RepoAccountsLedgerSummaryByVoucherID.rpt", oCrx, "", arr, Nothing)
            Me.Focus()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the cashbook receipt form for the current journal's customer; it does nothing when obs
    ''' is empty or the account id is not positive.
    ''' </summary>
    Private Sub btnCashbook_Click(sender As Object, e As EventArgs) Handles btnCashbook.Click
        If obs.Count > 0 Then
            If obs.Current("CrAccID") <= 0 Then Exit Sub
        Else
            Exit Sub
        End If
        Try
            Me.Opacity = 0.1
            Dim frm As New CashbookReceiveNew
            frm.myCustomerID = obs.Current("CrAccID")
            frm.ShowDialog()
            frm.Dispose()
            Me.Opacity = 1
            Me.Focus()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the customer form modally with this form dimmed, then repaints this form.
    ''' </summary>
    Private Sub CButton1_Click(sender As Object, e As EventArgs) Handles btnCustomer.Click
        Try
            Me.Opacity = 0.1
            Dim frm As New frmCustomer
            frm.ShowDialog()
            frm.Dispose()
            Me.Opacity = 1
            Me.Refresh()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Rounds the gross of amount, tax, add and less to the nearest whole number and stores the
    ''' difference as round-off, so the gross shown is whole.
    ''' </summary>
    Private Sub RoundOff()
        Dim decGross As Decimal = 0
        Dim decGrossRoundOff As Decimal = 0
        ' Example: 100.40 + 18.00 + 0 + 0 gives 118.40; rounding gives 118, round-off is -0.40 and
        ' gross sales becomes 118.00.
        decGross = txtDrAmt.Value + txtVAT.Value + txtAddAmt.Value + txtLessAmt.Value
        ' Math.Round on a Decimal rounds halves to the even number, so 118.50 becomes 118 and
        ' 119.50 becomes 120.
        decGrossRoundOff = Math.Round(decGross)
        txtRoundOffAmt.Text = decGrossRoundOff - decGross
        txtGrossSales.Text = txtDrAmt.Value + txtVAT.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value

    End Sub

    ''' <summary>
    ''' After the route is left, asks for a customer on that route and fills the customer box; with
    ''' no pick the customer is cleared.
    ''' </summary>
    Private Sub cboRoute_Validated(sender As Object, e As EventArgs) Handles cboRoute.Validated
        Try
            Dim intAccount As Integer = 0
            intAccount = ShowCustomerList()

            If intAccount > 0 Then
                cboCrAc.SelectedValue = intAccount
            Else
                cboCrAc.SelectedIndex = -1
            End If


            Dim ob As Object
            ' Name and address are copied from the account's nm and identifier only when the
            ' route-based customer list option is on and a customer is selected.
            If oOPTION1.ShowCustomerListByRoute = True Then
                If cboCrAc.SelectedIndex > -1 Then
                    txtName.Text = oSQL.Run.GetValue("SELECT nm FROM AccountsList WHERE hID = " & cboCrAc.SelectedValue.ToString, eConnString.BussinessOrData)
                    ob = oSQL.Run.GetValue("SELECT identifier FROM AccountsList WHERE hID = " & cboCrAc.SelectedValue.ToString, eConnString.BussinessOrData)
                    ' An empty identifier clears the address instead of keeping the previous
                    ' customer's text.
                    If ob.ToString.Length > 0 Then
                        txtAddress.Text = ob.ToString
                    Else
                        txtAddress.Text = ""
                    End If
                End If
                ' Focus goes to the Edit button so the entry can be saved next.
                btnEdit.Select()
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' On every mode change, the cost-centre label and box are shown or hidden to match the
    ''' CostCentre option.
    ''' </summary>
    Private Sub oAEM1_AfterModeChange(sender As Object, ByVale As HisabSys.AemModeChangeArges) Handles oAEM1.AfterModeChange

        If oOPTION1.CostCentre = True Then
            Me.lblCostCentre.Visible = True
            cboCostCentre.Visible = True
        Else
            Me.lblCostCentre.Visible = False
            cboCostCentre.Visible = False
        End If
    End Sub
End Class
End Namespace
