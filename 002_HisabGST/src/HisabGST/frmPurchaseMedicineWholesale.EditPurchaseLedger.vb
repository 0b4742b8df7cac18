' Handles editing of wholesale medicine purchase vouchers and the lookups around them on this
' form. EditPurchase reads the form's fields into a parameter list and sends it to the stored
' procedure usp_EditPurchaseSale. The two Find handlers and the Filter button share
' RecNavigator1's filter text: Filter sets it, and the Find lists are built from it before they
' move the navigator to the chosen record. Shown loads the extra journal details for the current
' journal in obs into obs1. The ledger button builds balance figures for the current record's
' vendor and passes them to a Crystal report. Mode changes lock the computed totals.
Imports HisabSys.AEM
Imports HisabSys.Controls
Imports HisabSys.ZENVAREX
Imports HisabSys.ZENVAREX.Dialogs
Imports HisabSys.ZENVAREX.DialogTo
Imports HisabSys.DataMaster
Imports HisabSys
Imports HisabSAP.Reports
Imports System.Data.SqlClient

Namespace HisabGST
Partial Public Class frmPurchaseMedicineWholesale
    Inherits HisabSys.oFormBase

    Private Sub EditPurchase()
        Try
            ' The check after the stored procedure call reads entries 0 and 2 of this same list,
            ' so adding parameters ahead of the existing ones changes what that check reads.
            Dim oPara As List(Of SqlParameter) = HisabSys.DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            ' Dates are sent as long date strings, so the time of day is dropped and the
            ' conversion to DateTime happens when the parameter is built or run.
            Dim oParam1 As SqlParameter = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.DateTime, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim oParam2 As SqlParameter = oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.VarChar, txtVouNum.Text, ParameterDirection.Input)
            Dim oParam3 As SqlParameter = oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "Purchase", ParameterDirection.Input)
            Dim oParam4 As SqlParameter = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)
            Dim oParam5 As SqlParameter = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 30, ParameterDirection.Input)
            ' If no vendor is selected, SelectedValue is Nothing and ToString throws here. The
            ' Catch below shows the error, and nothing is sent to the database.
            Dim oParam6 As SqlParameter = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue.ToString, ParameterDirection.Input)
            ' Amounts come from .Text for the debit and tax boxes and from .Value.ToString for
            ' add, less, round-off, cess, TCS and additional cess. In both cases a string is
            ' handed over for a Decimal parameter.
            Dim oParam7 As SqlParameter = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Text, ParameterDirection.Input)
            Dim oParam8 As SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            Dim oParam9 As SqlParameter = oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "Purchase", ParameterDirection.Input)
            Dim oParam10 As SqlParameter = oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.Char, txtAddDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim oParam11 As SqlParameter = oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.Char, txtLessDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim oParam12 As SqlParameter = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)

            Dim oParam13 As SqlParameter = oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, txtAddAmt.Value.ToString, ParameterDirection.Input)
            Dim oParam14 As SqlParameter = oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, txtLessAmt.Value.ToString, ParameterDirection.Input)
            Dim oParam15 As SqlParameter = oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, txtRoundOffAmt.Value.ToString, ParameterDirection.Input)

            Dim oParam16 As SqlParameter = oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, txtVAT.Text, ParameterDirection.Input)

            ' @ID1, @T1, @T11, @is_memo, the adjustment fields and, further down, @ID3 are sent as
            ' fixed zero or empty values on every edit from this screen.
            Dim oParam17 As SqlParameter = oSQL.Paramertic.MkParam("@ID1", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim oParam18 As SqlParameter = oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim oParam19 As SqlParameter = oSQL.Paramertic.MkParam("@T11", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim oParam20 As SqlParameter = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim oParam21 As SqlParameter = oSQL.Paramertic.MkParam("@AdjDescription", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim oParam22 As SqlParameter = oSQL.Paramertic.MkParam("@AdjAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim oParam23 As SqlParameter = oSQL.Paramertic.MkParam("@AdjReferance", SqlDbType.Char, "", ParameterDirection.Input)
            Dim oParam24 As SqlParameter = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCess.Value.ToString, ParameterDirection.Input)
            ' The GUID comes from the row currently selected in obs, so obs must have a current
            ' row or this line throws before the call.
            Dim oParam25 As SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, obs.Current.Item("journalGUID").ToString, ParameterDirection.Input)

            Dim oParam26 As SqlParameter = oSQL.Paramertic.MkParam("@T2", SqlDbType.VarChar, txtLRNo.Text, ParameterDirection.Input)
            Dim oParam27 As SqlParameter = oSQL.Paramertic.MkParam("@T3", SqlDbType.VarChar, txtDocThru.Text, ParameterDirection.Input)
            Dim oParam28 As Object
            ' When the transport date picker is empty, @D2 is sent as SqlDateTime.Null instead of
            ' a date string.
            If dtTransportDate.IsEmpty Then
                oParam28 = oSQL.Paramertic.MkParam("@D2", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                oParam28 = oSQL.Paramertic.MkParam("@D2", SqlDbType.Date, dtTransportDate.Value.ToLongDateString, ParameterDirection.Input)
            End If
            Dim oParam29 As SqlParameter = oSQL.Paramertic.MkParam("@N2", SqlDbType.Decimal, txtPKG.Value.ToString, ParameterDirection.Input)
            Dim oParam30 As Object
            ' With no transport chosen, SelectedIndex is -1, and 0 is sent for @ID2 instead of a
            ' null SelectedValue.
            If cboTransport.SelectedIndex < 0 Then
                oParam30 = oSQL.Paramertic.MkParam("@ID2", SqlDbType.Int, 0, ParameterDirection.Input)
            Else
                oParam30 = oSQL.Paramertic.MkParam("@ID2", SqlDbType.Int, cboTransport.SelectedValue, ParameterDirection.Input)
            End If

            Dim oParam31 As SqlParameter = oSQL.Paramertic.MkParam("@TCSamount", SqlDbType.Decimal, txttcs.Value.ToString, ParameterDirection.Input)
            Dim oParam32 As SqlParameter = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim oParam33 As SqlParameter = oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCess.Value.ToString, ParameterDirection.Input)

            oPara.Add(oParam1)
            oPara.Add(oParam2)
            oPara.Add(oParam3)
            oPara.Add(oParam4)
            oPara.Add(oParam5)
            oPara.Add(oParam6)
            oPara.Add(oParam7)
            oPara.Add(oParam8)
            oPara.Add(oParam9)
            oPara.Add(oParam10)
            oPara.Add(oParam11)
            oPara.Add(oParam12)
            oPara.Add(oParam13)
            oPara.Add(oParam14)
            oPara.Add(oParam15)
            oPara.Add(oParam16)
            oPara.Add(oParam17)
            oPara.Add(oParam18)
            oPara.Add(oParam19)
            oPara.Add(oParam20)
            oPara.Add(oParam21)
            oPara.Add(oParam22)
            oPara.Add(oParam23)
            oPara.Add(oParam24)
            oPara.Add(oParam25)
            oPara.Add(oParam26)
            oPara.Add(oParam27)
            oPara.Add(oParam28)
            oPara.Add(oParam29)
            oPara.Add(oParam30)
            oPara.Add(oParam31)
            oPara.Add(oParam32)
            oPara.Add(oParam33)
            oSQL.Paramertic.RunStored("usp_EditPurchaseSale", eConnString.BussinessOrData, oPara, -100)
            ' A SQL false in the first list entry causes the third entry's value to be shown as a
            ' message. Any other outcome does nothing, and the method returns no success flag to
            ' its callers.
            If oPara(0).SqlValue = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(oPara.Item(2).Value.ToString)
            Else

            End If
        Catch ex As Exception
            ' Errors go to the shared error dialog and are not rethrown, so the caller carries on
            ' as if the edit finished.
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Pressing F4 on the vendor combo opens the vendor form, preselecting the current vendor when
    ''' there is one. It then reloads the combo and restores the earlier selection.
    ''' </summary>
    Private Sub cboCrAc_KeyDown(sender As Object, e As KeyEventArgs) Handles cboCrAc.KeyDown
        ' The selection is captured before anything else because assigning a new DataSource below
        ' resets it. A value of 0 stands for no earlier selection.
        Dim Selected As Integer = 0
        If cboCrAc.SelectedItem Is Nothing Then
            Selected = 0
        Else
            Selected = cboCrAc.SelectedValue
        End If

        Try
            If e.KeyCode = Keys.F4 Then

                ' The form is faded to 0.1 opacity while the modal vendor form is open and
                ' restored to 1 afterwards.
                Me.Opacity = 0.1
                Dim oFrm = New frmVendor
                If cboCrAc.SelectedValue > 0 Then
                    oFrm.myAccID = cboCrAc.SelectedValue
                End If
                oFrm.ShowDialog()
                oFrm.Dispose()
                oFrm = Nothing
                ' When SundryListType is True, the list also includes accounts with PrimaryLavelID
                ' 35. Both queries show only active accounts with is_ledger below 2, ordered by
                ' name, so changes made in the dialog appear.
                cboCrAc.DataSource = oSQL.openQuery(If(oOPTION1.SundryListType = True, "select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=36 OR PrimaryLavelID=27) ORDER BY nm", "select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=36 OR PrimaryLavelID=27) ORDER BY nm"), -100)
                ' If nothing was selected before, the index is forced to -1 so the reload does not
                ' silently leave the first vendor selected.
                If Selected = 0 Then
                    cboCrAc.SelectedIndex = -1
                Else
                    cboCrAc.SelectedValue = Selected
                End If

                Me.Opacity = 1
                Me.Activate()
                Me.Refresh()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The permission check runs before any list is built, so an unauthorised user only sees the
    ''' message.
    ''' </summary>
    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        If LocalUsrRole.FindPurchase = False Then
            MessageBox.Show("You are not authorised to find purchase")
            Exit Sub
        End If
        Try
            ListBrow.WindowSize = New Size(920, 500)
            ' The caption and width lists are comma-separated and match the six SELECT columns one
            ' to one. A width of 0 keeps hID out of sight while still available as the key.
            ListBrow.CaptionList = "Voucher,Date,Amount,Name,Address,ID"
            ListBrow.WidthList = "150,100,100,300,250,0"
            ListBrow.CloseSupportForFilteredBlank = True
            ListBrow.BinarySearch = True

            ' The WHERE clause is the navigator's current filter text. While the Filter button is
            ' active, only that vendor's purchases are listed.
            Dim i = ListBrow.Show("SELECT voucher_id,journal_dt,dr_amt,CrAccNm,CrAccIdentifier,hID FROM AccountsLedger WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY journal_dt", "hID", "CrAccNm", "Purchase List", Nothing, 3)

            ' Only a positive return moves the navigator; 0 or less leaves the current record as
            ' it is.
            If i > 0 Then
                With RecNavigator1
                    .GotoID(i)
                End With
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub btnFind_MouseDown(sender As Object, e As MouseEventArgs) Handles btnFind.MouseDown

        Try
            ' Only the right button acts here; left clicks go through btnFind_Click. This variant
            ' drops the address column and passes voucher_id where the left-click list passes
            ' CrAccNm.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ListBrow.WindowSize = New Size(620, 500)
                ListBrow.CaptionList = "Voucher,Date,Amount,Name,ID"
                ListBrow.WidthList = "100,100,100,300,0"
                ListBrow.CloseSupportForFilteredBlank = True
                ListBrow.BinarySearch = True

                Dim i = ListBrow.Show("SELECT voucher_id,journal_dt,dr_amt,CrAccNm,hID FROM AccountsLedger WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY journal_dt", "hID", "voucher_id", "Purchase List by Voucher No", Nothing, 3)

                If i > 0 Then
                    With RecNavigator1
                        .GotoID(i)
                    End With
                End If
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub dtJournalDt_Validated(sender As Object, e As EventArgs) Handles dtJournalDt.Validated
        Try
            ' Only in add mode does leaving the date field open the vendor picker, set the combo
            ' and then move focus to the transport date.
            If oAEM1.addmode Then
                Dim Ac As String = ""

                Ac = ShowVendorList()
                ' An empty choice, or Nothing from ShowVendorList's error path (Len gives 0),
                ' clears the combo. Any other text must convert with CInt, or the exception is
                ' shown.
                If Len(Ac) > 0 Then
                    cboCrAc.SelectedValue = CInt(Ac)
                Else
                    cboCrAc.SelectedIndex = -1
                End If
                dtTransportDate.Select()

            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Shows VendorList modally in Purchase mode and returns its myChoice string. The value is read
    ''' after Close and before Dispose.
    ''' </summary>
    Private Function ShowVendorList() As String
        Try
            Dim oForm = New VendorList
            oForm.myEntryMode = "Purchase"
            oForm.ShowDialog()
            oForm.Close()
            Me.Activate()
            Dim choice = oForm.myChoice
            oForm.Dispose()
            Return choice
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
            ' On failure this returns Nothing, which dtJournalDt_Validated treats the same as an
            ' empty choice.
            Return Nothing
        End Try
    End Function

    Private Sub frmPurchaseMedicineWholesale_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The wait form is closed first, so it does not stay up while the details query runs.
        SplashScreenManager1.CloseWaitForm()
        If obs.Count > 0 Then
            ' ToSave is used to turn the GUID into SQL text for the WHERE clause.
            obs1.DataSource = oSQL.openQuery("SELECT journalGUID,AddDescription,AddAmt,LessDescription,LessAmt,RoundOffAmt,GrossAmt,T2,T3,D2,N2,ID2,TCSamount FROM journalDetails WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current.Item("journalGUID").ToString), -100)
        Else
            ' With no records, WHERE 1 = 0 still returns the same columns with no rows, so obs1
            ' gets a table with the expected fields.
            obs1.DataSource = oSQL.openQuery("SELECT journalGUID,AddDescription,AddAmt,LessDescription,LessAmt,RoundOffAmt,GrossAmt,T2,T3,D2,N2,ID2,TCSamount FROM journalDetails WHERE 1 = 0", -100)
        End If

    End Sub

    Private Sub btnLedger_Click(sender As Object, e As EventArgs) Handles btnLedger.Click
        ' Both checks test the same PrintAcLedger flag, so only the first message can appear.
        If LocalUsrRole.PrintAcLedger = False Then
            MessageBox.Show("You are not authorised to print A/c Ledger")
            Exit Sub
        End If
        If LocalUsrRole.PrintAcLedger = False Then
            MessageBox.Show("You are not authorised to print ledger")
            Exit Sub
        End If

        '///---/// condition for checking empty selection4
        If obs.Count > 0 Then
            ' A current record with a positive CrAccID is required. Otherwise the method exits
            ' silently without showing anything.
            If obs.Current.Item("CrAccID") <= 0 Then Exit Sub
        Else
            Exit Sub
        End If

        Try
            Dim FromDt As Date = oOPTION1.MyFromDt
            Dim ToDt As Date = oOPTION1.MyToDt
            ' FromDt and ToDt start from the stored period. Whatever values Periodx leaves in them
            ' are saved back with SetMyPeriod and used by every query below.
            ZENVAREX.DialogTo.Periodx(FromDt, ToDt, ePeriodSpan.OpenToClose, eSpanRestrict.NoRestrict, True, True)
            oOPTION1.SetMyPeriod(FromDt, ToDt)

            '////////////////////////////////////
            '/---/// get sales and previous balance
            Dim oBalBF As Object
            Dim BalBF As Decimal
            Dim oBalBF_DRSide As Object
            Dim BalBF_DRSIDE As Decimal
            Dim oBalBF_CRSide As Object
            Dim BalBF_CRSIDE As Decimal

            Dim oSales As Object
            Dim Sales As Decimal
            Dim oSales_DRSIDE As Object
            Dim Sales_DRSIDE As Decimal
            Dim oSales_CRSIDE As Object
            Dim Sales_CRSIDE As Decimal
            'balbf
            oBalBF = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE DrAccID = " & CInt(obs.Current.Item("CrAccID")).ToString & " AND journal_dt < " & oLIB.Dates.ToSaveSql(FromDt))
            ' SUM over no rows yields NULL. The Nothing check and the empty-string check then
            ' leave the decimal at 0.
            If Not oBalBF Is Nothing Then
                If oBalBF.ToString.Length > 0 Then BalBF = CDec(oBalBF)
            End If

            'balbf_drside
            BalBF_DRSIDE = 0
            ' The dr_side sums split dr_amt into rows with dr_side=1 and rows with dr_side=0, for
            ' the same account and date limit as the total above.
            oBalBF_DRSide = oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & CInt(obs.Current.Item("CrAccID")).ToString & " AND dr_side=1 AND journal_dt < " & oLIB.Dates.ToSaveSql(FromDt))
            If Not oBalBF_DRSide Is Nothing Then
                If oBalBF_DRSide.ToString.Length > 0 Then BalBF_DRSIDE = CDec(oBalBF_DRSide)
            End If
            'balbf_Crside
            BalBF_CRSIDE = 0
            oBalBF_CRSide = oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & CInt(obs.Current.Item("CrAccID")).ToString & " AND dr_side=0 AND journal_dt < " & oLIB.Dates.ToSaveSql(FromDt))
            If Not oBalBF_CRSide Is Nothing Then
                If oBalBF_CRSide.ToString.Length > 0 Then BalBF_CRSIDE = CDec(oBalBF_CRSide)
            End If

            'sales
            Sales = 0
            oSales = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE DrAccID = " & CInt(obs.Current.Item("CrAccID")).ToString & " AND journal_dt <= " & oLIB.Dates.ToSaveSql(ToDt))
            If Not oSales Is Nothing Then
                If oSales.ToString.Length > 0 Then Sales = CDec(oSales)
            End If
            'sales_drside
            oSales_DRSIDE = oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & CInt(obs.Current.Item("CrAccID")).ToString & " AND dr_side=1 AND journal_dt <= " & oLIB.Dates.ToSaveSql(ToDt))
            If Not oSales_DRSIDE Is Nothing Then
                If oSales_DRSIDE.ToString.Length > 0 Then Sales_DRSIDE = CDec(oSales_DRSIDE)
            End If
            'sales_crside
            oSales_CRSIDE = oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & CInt(obs.Current.Item("CrAccID")).ToString & " AND dr_side=0 AND journal_dt <= " & oLIB.Dates.ToSaveSql(ToDt))
            If Not oSales_CRSIDE Is Nothing Then
                If oSales_CRSIDE.ToString.Length > 0 Then Sales_CRSIDE = CDec(oSales_CRSIDE)
            End If


            '////////////////////////////////////
            Dim param As ArrayList = New ArrayList
            ' The vendor ID and name passed to the report come from the combo box. The balance
            ' queries and the address use obs' current CrAccID instead.
            Dim VendorID As Integer = cboCrAc.SelectedValue
            Dim VendorNm As String = cboCrAc.Text
            ' The parameters are added positionally from 0 to 10, as the numbered comments show,
            ' so the order of the Add calls is the order the report receives them in.
            param.Add(FromDt) ' dt from
            param.Add(ToDt) 'dt To
            param.Add(VendorNm) '------  param(2)
            Dim vendorAddress = oSQL.Run.GetValue("SELECT identifier FROM acclist WHERE hID = " & CInt(obs.Current.Item("CrAccID")).ToString)
            param.Add(vendorAddress) '-------- param(3)
            '//// param(4)
            param.Add(BalBF)
            '//// param(5)
            param.Add(Sales)
            '//// param(6)
            param.Add(Sales_DRSIDE)
            '//// param(7)
            param.Add(Sales_CRSIDE)
            '//// param(8)
            param.Add(BalBF_DRSIDE)
            '//// param(9)
            param.Add(BalBF_CRSIDE)
            '//// param(10)
            param.Add(VendorID)

            Dim x As New sCrystalAttribs
            x.SetDefault()
            ' The report preview opens titled "Accounts Books" with its group tree and the group
            ' tree button hidden.
            x.WinTitle = "Accounts Books"
            x.DisplayGroupTree = False
            x.ShowGroupTreeButton = False
            HisabSAP.Reports.Preview("RepoAccountsLedgerSummaryByVoucherID.rpt", x, "", param, Nothing)
            Me.Focus()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the vendor form on its own, faded behind it as in the F4 handler. Unlike that handler,
    ''' it does not reload cboCrAc afterwards.
    ''' </summary>
    Private Sub CButton1_Click(sender As Object, e As EventArgs) Handles CButton1.Click
        Try
            Me.Opacity = 0.1
            Dim oFrm = New frmVendor
            oFrm.ShowDialog()
            oFrm.Dispose()
            Me.Opacity = 1
            Me.Activate()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnCashbook_Click(sender As Object, e As EventArgs) Handles btnCashbook.Click
        '///---/// condition for checking empty selection4
        If obs.Count > 0 Then
            ' As in the ledger button, a current record with a positive CrAccID is required, or
            ' the click is ignored.
            If obs.Current.Item("CrAccID") <= 0 Then Exit Sub
        Else
            Exit Sub
        End If
        Try
            Me.Opacity = 0.1
            Dim oFrm = New CashbookPaymentNew
            ' The cashbook payment form receives the current record's CrAccID as its vendor.
            oFrm.myVendorID = obs.Current.Item("CrAccID")
            oFrm.ShowDialog()
            oFrm.Dispose()
            Me.Opacity = 1
            Me.Activate()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnFilter_Click(sender As Object, e As EventArgs) Handles btnFilter.Click
        ' The button's caption doubles as the toggle state, so changing the caption text elsewhere
        ' would break this check.
        If btnFilter.Text = "Filter" Then
            btnFilter.Text = "Remove Filter"
            With RecNavigator1
                ' CInt of an empty SelectedValue gives 0, so filtering with no vendor chosen
                ' produces CrAccID=0.
                .TableParent.Filter = "dr_side=1 AND entryScreen='Purchase' AND EntryType='Purchase' AND CrAccID=" & CInt(cboCrAc.SelectedValue).ToString
                ' SetPARENT is called again after each filter change, in both branches, with obs,
                ' the journal table and hID as the key.
                .SetPARENT(obs, "journal", "hID")
            End With
        Else
            btnFilter.Text = "Filter"
            With RecNavigator1
                ' Removing the vendor filter keeps the base condition, so only purchase entries
                ' with dr_side=1 stay in view.
                .TableParent.Filter = "dr_side=1 AND entryScreen='Purchase' AND EntryType='Purchase'"
                .SetPARENT(obs, "journal", "hID")
            End With
        End If

    End Sub

    Private Sub oAEM1_AfterModeChange(sender As Object, e As HisabSys.AemModeChangeArges) Handles oAEM1.AfterModeChange
        ' The debit total, tax, gross purchase and cess boxes are disabled on every mode change.
        txtDrAmt.Enabled = False
        txtVAT.Enabled = False
        txtGrossPurchase.Enabled = False
        txtCess.Enabled = False
        ' Round-off can be edited only in add or edit mode and only when pur_round is False. In
        ' other modes its enabled state is left unchanged.
        If oAEM1.addmode = True Or oAEM1.editmode = True Then
            If oOPTION1.pur_round = False Then
                txtRoundOffAmt.Enabled = True
            Else
                txtRoundOffAmt.Enabled = False
            End If
        End If
    End Sub

End Class
End Namespace
