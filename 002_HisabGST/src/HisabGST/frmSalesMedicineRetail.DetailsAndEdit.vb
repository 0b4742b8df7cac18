' Adds the editing side of the retail sales screen. It checks the user's rights, opens the item
' details dialog for the current sales journal, rebuilds the header totals from the saved item
' lines, and writes the header back through usp_EditPurchaseSale. Other handlers keep the customer
' and doctor lists current, fill the name and address when a customer is picked, and jump to a
' chosen bill. The obs binding source's current row (journalGUID, hID, CrAccID) links them.
' btnOpenDetails_Click calls EditSales only after the totals are recomputed, so the saved amounts
' match the item lines.
Imports System.Data.SqlClient
Imports HisabSys

Namespace HisabGST

Partial Public Class frmSalesMedicineRetail
    Inherits HisabSys.oFormBase
#Region "buttons click event"

    Private Sub btnOpenDetails_Click(sender As Object, e As EventArgs) Handles btnOpenDetails.Click
        'check if user is authorised
        If LocalUsrRole.AddSales = False And LocalUsrRole.EditSales = False Then
            MessageBox.Show("You are not authorised to alter sales")
            Exit Sub
        End If
        ' DateDiff in days counts calendar-day boundaries, not elapsed hours. A bill created
        ' yesterday at 23:00 and edited today at 01:00 gives 1 and is allowed. One created two
        ' days ago gives 2 and is refused.
        If LocalUsrRole.EditSalesDtBound = True Then
            lastCreateTime = CDate(DataMaster.oSQL.Run.GetValue("SELECT createTime FROM journal WHERE EntryType='Sales' and journalGUID=" & oLib.Strings.ToSave(obs.Current("journalGUID").ToString), eConnString.BussinessOrData))
            Dim days As Integer = 0
            days = DateDiff(DateInterval.Day, lastCreateTime, Now)
            If days > 1 Then
                MessageBox.Show("You are not authorised to edit sales more than one day")
                Exit Sub
            End If
        End If
        ' Nothing is opened unless there is a current row whose credit account is set, meaning
        ' above zero.
        If obs.Count > 0 Then
            If obs.Current("CrAccID") <= 0 Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If


        Try
            RecNavigator1.Refresh()
            Try
                ' These are kept so the navigator can return to this journal after the dialog and
                ' the save. If the conversion fails, the raw values are shown and the method goes
                ' on.
                lnJournal_hID = CInt(obs.Current("hID"))
                lnVoucherNo = CInt(obs.Current("voucher_no"))
            Catch ex As Exception
                MessageBox.Show("hID = " & obs.Current("hID").ToString & " Voucher No : " & obs.Current("voucher_no").ToString)
            End Try
            If obs.Count > 0 Then
                ' The form is dimmed while the modal details dialog is open and restored once the
                ' dialog closes.
                Me.Opacity = 0.1
                Try
                    ' The details dialog opens only for business types 2, 5 and 6. For other types
                    ' the code still goes on to recompute the totals, save and print.
                    If ModuleMain1.oOPTION1.BusinessType = 2 Or ModuleMain1.oOPTION1.BusinessType = 6 Or ModuleMain1.oOPTION1.BusinessType = 5 Then
                        Dim otranMedicineRetail As New GaldatecMedicineRetailGST
                        otranMedicineRetail.Text = "Sale Details :: " & Me.txtName.Text & " :: Bill No :: " & Me.txtVouNum.Text
                        ' The dialog gets the journal's GUID, header id, customer and date, so it
                        ' can load and edit the item lines of this bill.
                        otranMedicineRetail.myHguid = obs.Current("journalGUID").ToString
                        otranMedicineRetail.myJournalID = CInt(obs.Current("hID").ToString)
                        otranMedicineRetail.myCustomerID = CInt(obs.Current("CrAccID"))
                        otranMedicineRetail.myJournal_Dt = CDate(obs.Current("journal_dt"))

                        Try
                            ' The dialog's result is not acted on. The totals below are re-read
                            ' from the database in every case.
                            If otranMedicineRetail.ShowDialog() = DialogResult.OK Then

                            End If
                        Finally
                            otranMedicineRetail.Dispose()
                        End Try

                    End If
                Catch ex As Exception
                    MessageBox.Show("Error in closing sub form")
                End Try

                Me.Opacity = 1
                ' The item totals are re-read from the grouped view for this journal. This way the
                ' header shows whatever the details dialog saved.
                obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE journalGUID = " & oLib.Strings.ToSave(obs.Current("journalGUID").ToString), -100)
                If obsTotal.Count > 0 Then
                    Dim mysum As Decimal = 0
                    Dim myfloor As Decimal = 0
                    ' A DBNull aggregate, as when the bill has no item lines, is shown as 0.
                    txtDrAmt.Text = IIf(IsDBNull(obsTotal.Current("TotGross")) = True, 0, obsTotal.Current("TotGross"))
                    txtVAT.Text = IIf(IsDBNull(obsTotal.Current("TotTax")) = True, 0, obsTotal.Current("TotTax"))
                    txtCess.Text = IIf(IsDBNull(obsTotal.Current("TotCess")) = True, 0, obsTotal.Current("TotCess"))
                    ' txtLessAmt is held as a negative value, so adding it subtracts the discount.
                    mysum = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value
                    ' Math.Round uses banker's rounding. Example: gross 100.40 + tax 18.07 + cess
                    ' 0 + add 0 + less -1.00 = 117.47, which rounds to 117. The round-off is then
                    ' -0.47 and the grand total 117.00. A sum of exactly 116.50 rounds to 116, not
                    ' 117.
                    myfloor = Math.Round(mysum)
                    txtRoundOffAmt.Text = myfloor - mysum
                    txtGrossSales.Text = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value
                Else
                    ' With no total row, every item amount and the round-off are zeroed. The grand
                    ' total is then just the add and less amounts.
                    txtDrAmt.Text = 0
                    txtVAT.Text = 0
                    txtCess.Text = 0
                    txtRoundOffAmt.Text = 0
                    txtGrossSales.Text = txtDrAmt.Value + txtVAT.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value
                End If

                Try

                    ' The header is saved only after the totals above are set, because EditSales
                    ' reads its amounts from these text boxes.
                    EditSales()

                Catch ex As Exception
                    MessageBox.Show("Problem in EDIT. Please Open details and close again.")
                End Try

                ' The navigator is moved back to the journal whose hID was captured before the
                ' dialog.
                With RecNavigator1
                    .GotoID(lnJournal_hID)
                End With


                Try
                    ' The bill prints automatically only when the item amount is positive and the
                    ' print-on-sale option is on.
                    If txtDrAmt.Value > 0 Then
                        If ModuleMain1.oOPTION1.PrintBillOnSale = True Then
                            Me.btnPrint.PerformClick()
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error in bill printing")
                End Try

                Me.Focus()
            End If
            ZENVAREX.Memory.Clear()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


#End Region

#Region "Validation/ Lost focus"

    ''' <summary>
    ''' One handler serves the add, cess, less and round-off boxes. A positive discount is flipped
    ''' to negative before RoundOff runs. Example: 5 becomes -5, so every later sum subtracts it.
    ''' </summary>
    Private Sub txtAddAmt_Validated(sender As Object, e As EventArgs) Handles txtAddAmt.Validated, txtCess.Validated, txtLessAmt.Validated, txtRoundOffAmt.Validated
        Try
            If txtLessAmt.Value > 0 Then
                txtLessAmt.Text = -1 * txtLessAmt.Value
            End If
            RoundOff()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' F4 opens the customer form, pre-loaded with the selected customer when there is one.
    ''' </summary>
    Private Sub cboCrAc_KeyDown(sender As Object, e As KeyEventArgs) Handles cboCrAc.KeyDown

        Try
            If e.KeyCode = Keys.F4 Then

                ' The selection is saved before the list is rebound, because setting DataSource
                ' resets the combo's selection.
                Dim lnSelVal As Integer = 0
                If cboCrAc.SelectedItem IsNot Nothing Then
                    lnSelVal = CInt(cboCrAc.SelectedValue)
                Else
                    lnSelVal = 0
                End If
                Me.Opacity = 0.1
                Dim otran As New frmCustomer
                If cboCrAc.SelectedValue > 0 Then
                    otran.myAccID = CInt(cboCrAc.SelectedValue)
                End If
                otran.ShowDialog()
                otran.Dispose()
                otran = Nothing
                Me.Opacity = 1

                ' The customer list is reloaded after the form closes, so customers added or
                ' changed there show up.
                cboCrAc.DataSource = DataMaster.oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=27) ORDER BY nm", -100)
                ' The selection is cleared if none was saved. Otherwise the saved account is
                ' selected again.
                If lnSelVal = 0 Then
                    cboCrAc.SelectedIndex = -1
                Else
                    cboCrAc.SelectedValue = lnSelVal
                End If
                cboCrAc.SelectedValue = lnSelVal
                Me.Refresh()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Selecting a customer copies its name into txtName and its identifier column into txtAddress.
    ''' Both come from AccountsList, looked up by the selected hID.
    ''' </summary>
    Private Sub cboCrAc_Validated(sender As Object, e As EventArgs) Handles cboCrAc.Validated
        Try
            If cboCrAc.SelectedIndex > -1 Then
                txtName.Text = CStr(DataMaster.oSQL.Run.GetValue("SELECT nm FROM AccountsList WHERE hID = " & CLng(cboCrAc.SelectedValue).ToString, eConnString.BussinessOrData))
                Dim strAdd As Object = DataMaster.oSQL.Run.GetValue("SELECT identifier FROM AccountsList WHERE hID = " & CLng(cboCrAc.SelectedValue).ToString, eConnString.BussinessOrData)

                If strAdd.ToString.Length > 0 Then
                    txtAddress.Text = strAdd.ToString
                Else
                    txtAddress.Text = ""
                End If
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Searching needs the find-sales right.
    ''' </summary>
    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        'check if user is authorised
        If LocalUsrRole.FindSales = False Then
            MessageBox.Show("You are not authorised to find sales")
            Exit Sub
        End If
        Try
            ZENVAREX.Dialogs.ListBrow.WindowSize = New Size(820, 500)
            ' The six captions and widths match the six columns of the query, in order. A width of
            ' 0 hides the ID column.
            ZENVAREX.Dialogs.ListBrow.CaptionList = "Voucher,Date,Name,Address,Amount,ID"
            ZENVAREX.Dialogs.ListBrow.WidthList = "150,100,300,150,100,0"
            ZENVAREX.Dialogs.ListBrow.CloseSupportForFilteredBlank = True
            ZENVAREX.Dialogs.ListBrow.BinarySearch = True
            ' Only the dr_side = 0 ledger rows of sales entries are listed, joined to
            ' journalDetails for the stored name (T1) and address (T11).
            Dim xSQL As String = "SELECT voucher_id,journal_dt,journalDetails.T1 as name,journalDetails.T11 as address,dr_amt,hID FROM AccountsLedger
                                                        left join
                                                        journalDetails
                                                        on journalDetails.journalGUID=AccountsLedger.journalGUID 
                                                        WHERE dr_side=0 AND EntryType='Sales' ORDER BY journal_dt"
            Dim ValueMember As String = "hID"
            Dim DisplayMember As String = "name"
            Dim strTitle As String = "Sales List"
            Dim ctl As Control = Nothing
            Dim result As Object
            ' The dialog returns the hID of the chosen row. The navigator moves only for a
            ' non-null result above zero.
            result = ZENVAREX.Dialogs.ListBrow.Show(xSQL, ValueMember, DisplayMember, strTitle, ctl, 3)
            If Not result Is Nothing Then
                If result > 0 Then
                    With RecNavigator1
                        .GotoID(CInt(result))
                    End With
                End If
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Writes the current screen values back as the sales journal header through
    ''' usp_EditPurchaseSale, matched by the current row's journalGUID. The amounts come from the
    ''' text boxes that btnOpenDetails_Click and the validation handlers keep up to date.
    ''' </summary>
    Private Sub EditSales()
        Try
            Dim LisParam As List(Of SqlParameter)
            Dim _VoucherId_ As SqlParameter

            Dim _dt_ As SqlParameter
            Dim _EntryType_ As SqlParameter
            Dim _memo_ As SqlParameter
            Dim _DrAccID_ As SqlParameter
            Dim _CrAccID_ As SqlParameter
            Dim _dr_amt_ As SqlParameter
            Dim _dr_side_ As SqlParameter
            Dim _entryScreen_ As SqlParameter
            Dim _AddDescription_ As SqlParameter
            Dim _LessDescription_ As SqlParameter
            Dim _edit_by_ As SqlParameter
            Dim _add_amt_ As SqlParameter
            Dim _less_amt_ As SqlParameter
            Dim _roundOff_amt_ As SqlParameter
            Dim _tax_amt_ As SqlParameter
            Dim _drID1_ As SqlParameter
            Dim _T1_ As SqlParameter
            Dim _T11_ As SqlParameter
            Dim _is_memo_ As SqlParameter
            Dim _AdjDescription_ As SqlParameter
            Dim _AdjAmt_ As SqlParameter
            Dim _AdjReferance_ As SqlParameter
            Dim _CessAmt_ As SqlParameter
            Dim _journalGUID_ As SqlParameter
            Dim _T2_ As SqlParameter
            Dim _T3_ As SqlParameter
            Dim _D2_ As SqlParameter
            Dim _N2_ As SqlParameter
            Dim _ID2_ As SqlParameter
            Dim _ID3_ As SqlParameter

            ' With no doctor selected, the fixed value 80 is used, so @ID1 is never left empty.
            If cboDoctor.SelectedIndex = -1 Then
                cboDoctor.SelectedValue = 80
            End If
            ' The collection from MkParam3Collection already holds leading entries. After the
            ' call, index 0 is read as the success flag and index 2 as the message, so the fields
            ' below are appended after them.
            LisParam = DataMaster.oSQL.Paramertic.MkParam3Collection(100)

            _dt_ = DataMaster.oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.DateTime, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            _VoucherId_ = DataMaster.oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.VarChar, txtVouNum.Text, ParameterDirection.Input)
            _EntryType_ = DataMaster.oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "Sales", ParameterDirection.Input)
            _memo_ = DataMaster.oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)
            ' The debit account is always the fixed account 29. The credit account is the selected
            ' customer.
            _DrAccID_ = DataMaster.oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 29, ParameterDirection.Input)
            _CrAccID_ = DataMaster.oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue.ToString, ParameterDirection.Input)
            _dr_amt_ = DataMaster.oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Text, ParameterDirection.Input)
            _dr_side_ = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)
            _entryScreen_ = DataMaster.oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "Sales", ParameterDirection.Input)
            _AddDescription_ = DataMaster.oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.Char, txtAddDescription.Text.ToString.Trim, ParameterDirection.Input)
            _LessDescription_ = DataMaster.oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.Char, txtLessDescription.Text.ToString.Trim, ParameterDirection.Input)
            _edit_by_ = DataMaster.oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLib.update_by.ToString, ParameterDirection.Input)
            _add_amt_ = DataMaster.oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, txtAddAmt.Value.ToString, ParameterDirection.Input)
            _less_amt_ = DataMaster.oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, txtLessAmt.Value.ToString, ParameterDirection.Input)
            _roundOff_amt_ = DataMaster.oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, txtRoundOffAmt.Value.ToString, ParameterDirection.Input)
            _tax_amt_ = DataMaster.oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, txtVAT.Text, ParameterDirection.Input)
            ' @ID1 carries the doctor selection.
            _drID1_ = DataMaster.oSQL.Paramertic.MkParam("@ID1", SqlDbType.Int, cboDoctor.SelectedValue, ParameterDirection.Input)
            _T1_ = DataMaster.oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, txtName.Text, ParameterDirection.Input)
            _T11_ = DataMaster.oSQL.Paramertic.MkParam("@T11", SqlDbType.VarChar, txtAddress.Text, ParameterDirection.Input)
            ' These parameters are sent with fixed blank or zero values.
            _is_memo_ = DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            _AdjDescription_ = DataMaster.oSQL.Paramertic.MkParam("@AdjDescription", SqlDbType.VarChar, "", ParameterDirection.Input)
            _AdjAmt_ = DataMaster.oSQL.Paramertic.MkParam("@AdjAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            _AdjReferance_ = DataMaster.oSQL.Paramertic.MkParam("@AdjReferance", SqlDbType.Char, "", ParameterDirection.Input)
            _CessAmt_ = DataMaster.oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCess.Value.ToString, ParameterDirection.Input)
            _journalGUID_ = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, obs.Current("journalGUID").ToString, ParameterDirection.Input)
            _T2_ = DataMaster.oSQL.Paramertic.MkParam("@T2", SqlDbType.VarChar, "", ParameterDirection.Input)
            _T3_ = DataMaster.oSQL.Paramertic.MkParam("@T3", SqlDbType.VarChar, "", ParameterDirection.Input)
            _D2_ = DataMaster.oSQL.Paramertic.MkParam("@D2", SqlDbType.NVarChar, Nothing, ParameterDirection.Input)
            _N2_ = DataMaster.oSQL.Paramertic.MkParam("@N2", SqlDbType.Decimal, 0, ParameterDirection.Input)
            _ID2_ = DataMaster.oSQL.Paramertic.MkParam("@ID2", SqlDbType.Int, 0, ParameterDirection.Input)
            _ID3_ = DataMaster.oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)
            ' The cost centre goes into @ID3 only when one is selected with a value of 1 or more.
            ' Otherwise @ID3 stays 0.
            If cboCostCentre.SelectedValue IsNot Nothing Then
                If cboCostCentre.SelectedValue < 1 Then
                    _ID3_ = DataMaster.oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)
                Else
                    _ID3_ = DataMaster.oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, cboCostCentre.SelectedValue, ParameterDirection.Input)
                End If
            End If

            LisParam.Add(_dt_)
            LisParam.Add(_VoucherId_)
            LisParam.Add(_EntryType_)
            LisParam.Add(_memo_)
            LisParam.Add(_DrAccID_)
            LisParam.Add(_CrAccID_)
            LisParam.Add(_dr_amt_)
            LisParam.Add(_dr_side_)
            LisParam.Add(_entryScreen_)
            LisParam.Add(_AddDescription_)
            LisParam.Add(_LessDescription_)
            LisParam.Add(_edit_by_)
            LisParam.Add(_add_amt_)
            LisParam.Add(_less_amt_)
            LisParam.Add(_roundOff_amt_)
            LisParam.Add(_tax_amt_)
            LisParam.Add(_drID1_)
            LisParam.Add(_T1_)
            LisParam.Add(_T11_)
            LisParam.Add(_is_memo_)
            LisParam.Add(_AdjDescription_)
            LisParam.Add(_AdjAmt_)
            LisParam.Add(_AdjReferance_)
            LisParam.Add(_CessAmt_)
            LisParam.Add(_journalGUID_)
            LisParam.Add(_T2_)
            LisParam.Add(_T3_)
            LisParam.Add(_D2_)
            LisParam.Add(_N2_)
            LisParam.Add(_ID2_)
            LisParam.Add(_ID3_)
            ' The procedure runs on the business-data connection, with the same -100 argument used
            ' by the queries in this file.
            DataMaster.oSQL.Paramertic.RunStored("usp_EditPurchaseSale", eConnString.BussinessOrData, LisParam, -100)
            ' A false flag in the first parameter means the procedure refused the edit. Its third
            ' parameter's text is then shown to the user.
            If CType(LisParam(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                'Failed

                MessageBox.Show(LisParam(2).Value.ToString)
            Else
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Double-clicking the label opens the list master form. The doctor combo is then reloaded with
    ''' active entries of group 7, so changes made there appear.
    ''' </summary>
    Private Sub lblRoute_DoubleClick(sender As Object, e As EventArgs) Handles lblRoute.DoubleClick
        Try
            Me.Opacity = 0.1
            Dim otran As New ListMaster
            otran.ShowDialog()
            otran.Dispose()
            otran = Nothing
            Me.Opacity = 1
            cboDoctor.DataSource = DataMaster.oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=7 AND is_inactive = 'False' ORDER BY nm", eConnString.BussinessOrData, -100)
            Me.Refresh()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' F4 on the doctor combo does the same as double-clicking the route label: it opens the list
    ''' master form and reloads the doctor entries of group 7.
    ''' </summary>
    Private Sub cboDoctor_KeyDown(sender As Object, e As KeyEventArgs) Handles cboDoctor.KeyDown
        Try
            If e.KeyCode = Keys.F4 Then
                Me.Opacity = 0.1
                Dim otran As New ListMaster
                otran.ShowDialog()
                otran.Dispose()
                otran = Nothing
                Me.Opacity = 1
                cboDoctor.DataSource = DataMaster.oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=7 AND is_inactive = 'False' ORDER BY nm", eConnString.BussinessOrData, -100)
                Me.Refresh()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' This method has no Handles clause. Its body needs a current record and otherwise shows "No
    ''' record".
    ''' </summary>
    Private Sub btnDosBill_Click(sender As Object, e As EventArgs)
        Try
            If obs.Count > 0 Then
                Dim billLines As New ArrayList
                Dim myGrosssales As Decimal = 0
                ' Val turns the grand total into a number.
                myGrosssales = Val(Me.txtGrossSales.Value)
                If myGrosssales.ToString.Length > 0 Then

                    Dim dos As New oReports.DOS

                    Exit Sub
                Else
                    MessageBox.Show("No record")
                    Exit Sub
                End If

            Else
                MessageBox.Show("No record")
                Exit Sub
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
