' Maintains stock transfer journal headers: the date, voucher number, source and destination
' locations, route and narration of each transfer. A record navigator loads StockTransferJournal
' rows into obs, and the header controls are bound to obs columns. The oAEM1 events run the add,
' edit and delete cycle, with a LocalUsrRole permission check before each action. A new header is
' written by usp_InsertStockTransferJournal, and usp_DeleteJournal removes one. Line items are
' edited in StockTransferDetails, which is opened for the current header with that row's keys
' passed in.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.SystemData
Imports HisabSys.BusinessData

Namespace HisabGST
Public Class StockTransfer
    ''' <summary>
    ''' Holds the current header row; every handler reads its keys and columns through obs.Current.
    ''' </summary>
    Private obs As New BindingSource
    Private obs1 As New BindingSource
    Private obsItemTran As New BindingSource
    Private obsReportItemLedger As New BindingSource
    Dim oACC1 As New oAccounts
    ''' <summary>
    ''' strhGUID, lnJournal_hID and lnVoucherNo are captured from the current row when the details
    ''' form is opened, so the navigator can return to that header afterwards.
    ''' </summary>
    Dim strhGUID As String = ""
    Dim strJournalGUID As String = ""
    Dim lnJournal_hID As Integer = 0
    Dim lnVoucherNo As Integer = 0
    Dim lsCrAccGuid As String = ""

    ''' <summary>
    ''' Sets up the three combos and binds the header controls to obs, then refreshes the navigator
    ''' so the bound controls show the current row.
    ''' </summary>
    Private Sub StockTransfer_DE() Handles Me.DE
        Try
            Me.CancelButton = btnExit
            With oAEM1
                .CancelByEsc = True
                .setTagInvert(btnFind)
                .setTagInvert(btnPrint)
                .setTagInvert(btnOpenDetails)
                .SaveButtonCaption = "&Save"

                .setNutralMode(CType(Me, Form), btnAdd, btnEdit, btnDelete, btnExit)
            End With
            With cboTransferFrom
                .DisplayMember = "nm"
                .ValueMember = "hGUID"
                ' The From and To combos load the same filtered ListMaster list, so any listed
                ' location can be either end of a transfer; the combo value is the row's hGUID.
                .DataSource = oSQL.openQuery("select nm,hGUID from ListMaster WHERE underGroupGUID='55554536-465D-4094-BBBF-C877F2B1E9C0' ORDER BY nm")
                ' A SelectedIndex of -1 leaves the combo empty, and BeforeSave treats that as a
                ' blank entry.
                .SelectedIndex = -1
            End With
            With cboTransferTo
                .DisplayMember = "nm"
                .ValueMember = "hGUID"
                .DataSource = oSQL.openQuery("select nm,hGUID from ListMaster WHERE underGroupGUID='55554536-465D-4094-BBBF-C877F2B1E9C0' ORDER BY nm")
                .SelectedIndex = -1
            End With
            With cboRoute
                .DisplayMember = "nm"
                .ValueMember = "hGUID"
                .DataSource = oSQL.openQuery("select nm,hGUID from ListMaster WHERE underGroupGUID='AF45DB2F-E505-436D-B139-3127D931BBB1' ORDER BY nm")
                .SelectedIndex = -1
            End With

            dtJournalDt.SetBind(obs, "journal_dt")
            oLIB.DataManage.SetBIND(txtVouNum, obs, "voucher_no")
            ' The location combos are bound through SelectedValue, so the hGUID is stored in the
            ' column, not the displayed name.
            oLIB.DataManage.SetBIND(cboTransferFrom, obs, "FromLocation", "SelectedValue")
            oLIB.DataManage.SetBIND(cboTransferTo, obs, "ToLocation", "SelectedValue")
            oLIB.DataManage.SetBIND(txtNarration, obs, "journal_remarks")
            ' The route combo's value is stored in the PreparedBy column.
            cboRoute.SetBind(obs, "PreparedBy", "SelectedValue")

            RecNavigator1.DeRefresh()
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub JournalEntry_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            With RecNavigator1
                .SetConnString()
                ' Ties the navigator to StockTransferJournal keyed by hID; the GotoID calls
                ' elsewhere in the form take an hID.
                .SetPARENT(obs, "StockTransferJournal", "hID")
            End With
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        ' Deleting needs the DeleteSales right and a loaded record; either failure cancels the
        ' delete before OnDel runs.
        If Not LocalUsrRole.DeleteSales Then
            MessageBox.Show("You are not authorised to delete sales")
            e.Cancel = True
        Else
            Try
                If obs.Count > 0 Then
                Else
                    MessageBox.Show("No record") : e.Cancel = True
                End If
            Catch ex As Exception
                HisabGST.HisabError.clsCommon.ShowError(ex)
            End Try
        End If
    End Sub

    Private Sub oAEM1_OnAddEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            ' Only a new record gets a default date; an edited record keeps its bound journal_dt.
            If oAEM1.addmode = True Then
                ' Keeps the default date inside the company year, ends included.
                If SystemData.Master.Default_dt >= BusinessData.Options.Company.OpeningDt And SystemData.Master.Default_dt <= BusinessData.Options.Company.ClosingDt Then
                    dtJournalDt.Value = SystemData.Master.Default_dt
                ElseIf SystemData.Master.Default_dt < BusinessData.Options.Company.OpeningDt Then
                    dtJournalDt.Value = BusinessData.Options.Company.OpeningDt
                ElseIf SystemData.Master.Default_dt > BusinessData.Options.Company.ClosingDt Then
                    dtJournalDt.Value = BusinessData.Options.Company.ClosingDt
                End If
            End If
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim OK_Save As Boolean = False
            ' The blank-date test runs first so that the later date comparisons never see an empty
            ' date; the first failed check shows its message, moves focus, and the rest are
            ' skipped.
            If (oLIB.isNullDate(dtJournalDt.Value)) Then
                Msg.Show("Date Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, (oLIB.Msg.eMsgIcon.Exclamation))
                OK_Save = False : dtJournalDt.Focus()
            ElseIf cboTransferFrom.SelectedIndex = -1 Then
                ' The messages say Dr/Cr, but these checks are for the From and To location
                ' combos.
                Msg.Show("Dr A/C Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, (oLIB.Msg.eMsgIcon.Exclamation))
                OK_Save = False : cboTransferFrom.Focus()
            ElseIf cboTransferTo.SelectedIndex = -1 Then
                Msg.Show("Cr A/C Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, (oLIB.Msg.eMsgIcon.Exclamation))
                OK_Save = False : cboTransferTo.Focus()
            ElseIf dtJournalDt.Value < BusinessData.Options.Company.OpeningDt Or dtJournalDt.Value > BusinessData.Options.Company.ClosingDt Then
                Msg.Show("Date beyond limit", Me.Text, oLIB.Msg.eMsgBtns.OK, (oLIB.Msg.eMsgIcon.Exclamation))
                OK_Save = False : dtJournalDt.Focus()
            ElseIf LocalUsrRole.EditSalesDtBound And oAEM1.addmode And DateDiff(DateInterval.Day, dtJournalDt.Value, Now) > 1 Then
                Msg.Show("You are not authorised to add sales other than system date", Me.Text, oLIB.Msg.eMsgBtns.OK, (oLIB.Msg.eMsgIcon.Exclamation))
                OK_Save = False : dtJournalDt.Focus()
            Else
                OK_Save = True
            End If
            ' Cancelling here stops the save; the add or edit save handlers run only when every
            ' check passed.
            e.Cancel = Not (OK_Save)
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnAddSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            ' The voucher number comes from the "VoucherSerial" counter with the "ItemIssue" key,
            ' not from the voucher_no text box.
            strJournalGUID = GUIDs.GUID
            Dim i As Integer = GenID.GetHelpRowID.Int("VoucherSerial", "ItemIssue")
            ' Supplies a fixed route when none is chosen, so the PreparedBy parameter below always
            ' has a value to convert with ToString.
            If cboRoute.SelectedIndex = -1 Then cboRoute.SelectedValue = "64FA0A26-593C-475E-BD99-4502DFD39A64"

            ' The list already holds leading parameters before these are appended: after the call,
            ' index 0 is read as a success flag and index 2 as the message.
            Dim MyParam As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            ' The date is sent as its long-date text in an NVarChar parameter, not as a date type.
            Dim param1 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, Me.dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim param2 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@voucher_no", SqlDbType.Int, CType(i.ToString, String), ParameterDirection.Input)
            Dim param10 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString(), ParameterDirection.Input)
            Dim param6 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ToLocation", SqlDbType.Char, Me.cboTransferTo.SelectedValue, ParameterDirection.Input)
            Dim param7 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@FromLocation", SqlDbType.Char, Me.cboTransferFrom.SelectedValue.ToString, ParameterDirection.Input)
            ' The fixed EntryType "StockTransfer" is the value that BeforeEdit filters on when it
            ' reads createTime.
            Dim param8 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "StockTransfer", ParameterDirection.Input)
            Dim param9 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@PreparedBy", SqlDbType.Char, Me.cboRoute.SelectedValue.ToString, ParameterDirection.Input)

            Dim param17 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, CType(oLIB.update_by.ToString, String), ParameterDirection.Input)
            MyParam.Add(param1)
            MyParam.Add(param2)
            MyParam.Add(param10)
            MyParam.Add(param6)
            MyParam.Add(param7)
            MyParam.Add(param8)
            MyParam.Add(param9)
            MyParam.Add(param17)

            oSQL.Paramertic.RunStored("usp_InsertStockTransferJournal", MyParam)

            ' A false status shows the returned message; a successful insert shows nothing.
            If CType(MyParam(0).SqlValue, SqlTypes.SqlBoolean) = False Then
                MessageBox.Show(MyParam(2).Value.ToString)
            Else
            End If
            strJournalGUID = ""
            ' Moves focus to the details button, the next step after saving a header, since line
            ' items are entered there.
            btnOpenDetails.Select()
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        ' Editing needs the EditSales right; with EditSalesDtBound set, the record's creation age
        ' is also checked.
        If Not LocalUsrRole.EditSales Then
            MessageBox.Show("You are not authorised to edit sales")
            e.Cancel = True
        Else
            Dim EditDt As DateTime = Now
            ' Reads createTime for the current journalGUID, with the key quoted by Strings.ToSave.
            ' The day count is then the age of the record, not of its journal date, so a record
            ' created two days ago gives 2 and is refused.
            EditDt = oSQL.Run.GetValue("SELECT createTime FROM StockTransferJournal WHERE EntryType='StockTransfer' and journalGUID=" & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))
            Dim nDays As Integer = 0
            nDays = DateDiff(DateInterval.Day, EditDt, Now)

            If LocalUsrRole.EditSalesDtBound And nDays > 1 Then
                MessageBox.Show("You are not authorised to edit sales more than one day")
                e.Cancel = True
            Else
                Try
                    If obs.Count = 0 Then
                        MessageBox.Show("No record") : e.Cancel = True
                    Else
                        ' Keeps the current CrAccGUID in lsCrAccGuid while the edit is in
                        ' progress.
                        lsCrAccGuid = obs.Current("CrAccGUID").ToString
                    End If
                Catch ex As Exception
                    HisabGST.HisabError.clsCommon.ShowError(ex)
                End Try
            End If
        End If
    End Sub

    Private Sub oAEM1_OnEditSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub oAEM1_OnDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim strMsg As String = "Want to delete this transsaction"
            Msg.FontSize = 12
            Msg.FillColor = Color.FromArgb(214, 227, 250)
            ' Option 2 asks a yes/no question, and only a YES answer goes on to the delete.
            Dim MyVar As Boolean = (Msg.Show(strMsg & "?", 2) = eYesNoANS.YES)
            If MyVar Then
                Dim MyParam As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
                Dim param17 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, CType(oLIB.update_by.ToString, String), ParameterDirection.Input)
                ' The journal is deleted by its journalGUID, with the current user passed as
                ' @edit_user.
                Dim param16 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, CType(obs.Current("journalGUID").ToString, String), ParameterDirection.Input)
                MyParam.Add(param17)
                MyParam.Add(param16)

                oSQL.Paramertic.RunStored("usp_DeleteJournal", MyParam)

                ' The same convention as the insert: index 0 carries the success flag and index 2
                ' the message shown on failure.
                If CType(MyParam(0).SqlValue, SqlTypes.SqlBoolean) = False Then
                    MessageBox.Show(MyParam(2).Value.ToString)
                Else

                End If
            End If
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ' Printing needs the PrintSales right and at least one record; each failure only shows a
        ' message.
        If Not LocalUsrRole.PrintSales Then
            MessageBox.Show("You are not authorised to print sales")
        Else

            Try
                If obs.Count > 0 Then
                Else
                    MessageBox.Show("No record")
                End If
            Catch ex As Exception
                HisabGST.HisabError.clsCommon.ShowError(ex)
            End Try
        End If
    End Sub

    Private Sub lblVendor_DoubleClick(sender As Object, e As EventArgs) Handles lblVendor.DoubleClick
        ' Remembers the current destination value, or the marker "Blank", so the selection can be
        ' restored after the list is reloaded.
        Dim strg As String = ""
        If cboTransferTo.SelectedItem Is Nothing = False Then
            strg = cboTransferTo.SelectedValue
        Else
            strg = "Blank"
        End If
        Try
            Dim bcs As New frmCustomer
            ' A length of 36 is the length of a hyphenated GUID string, so the dialog gets the
            ' account only when a full GUID is selected.
            If Len(cboTransferTo.SelectedValue) = 36 Then bcs.myAccID = cboTransferTo.SelectedValue
            bcs.ShowDialog() : bcs.Dispose() : bcs = Nothing
            ' Reloads the combo from accList after the dialog closes, so entries added or changed
            ' there show up.
            cboTransferTo.DataSource = oSQL.openQuery("select nm,accGUID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=27) ORDER BY nm")
            ' Restores the remembered value, or leaves the combo empty if nothing was selected
            ' before.
            If strg = "Blank" Then cboTransferTo.SelectedIndex = -1 Else cboTransferTo.SelectedValue = strg
            Me.Refresh()
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnOpenDetails_Click(sender As Object, e As EventArgs) Handles btnOpenDetails.Click
        If obs.Count > 0 Then
            Try
                ' Refreshes the navigator before reading the row, so the keys come from current
                ' data.
                RecNavigator1.Refresh()

                Try
                    lnJournal_hID = obs.Current("hID")
                    lnVoucherNo = obs.Current("voucher_no")
                    strhGUID = obs.Current("journalGUID").ToString
                Catch
                    MessageBox.Show("hID = " & obs.Current("hID").ToString & " Voucher No : " & obs.Current("voucher_no").ToString)
                End Try

                If obs.Count > 0 Then
                    ' The header form is dimmed while the modal details dialog is open, and
                    ' restored when it closes.
                    Me.Opacity = 0.1
                    Dim oSDs As New StockTransferDetails
                    ' The details form gets both journalGUID and hGUID, plus the route and both
                    ' locations, so it does not need to look up the header again.
                    oSDs.myHguid = obs.Current("journalGUID").ToString
                    oSDs.myJHguid = obs.Current("hGUID").ToString
                    oSDs.myPreparedBy = obs.Current("PreparedBy").ToString
                    oSDs.myToLocation = obs.Current("ToLocation").ToString
                    oSDs.myFromLocation = obs.Current("FromLocation").ToString

                    oSDs.ShowDialog() : oSDs.Dispose()
                    Me.Opacity = 1
                    ' Returns the navigator to the header whose hID was captured before the dialog
                    ' opened.
                    With RecNavigator1 : .GotoID(lnJournal_hID) : End With
                End If
                ZENVAREX.Memory.Clear()
            Catch ex As Exception
                HisabGST.HisabError.clsCommon.ShowError(ex)
            End Try
        End If
    End Sub

    Private Sub RecNavigator1_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
    End Sub

    Private Sub cboCrAc_KeyDown(sender As Object, e As KeyEventArgs) Handles cboTransferTo.KeyDown
    End Sub

    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        ' Needs the FindSales right. The browser lists AccountsLedger rows with EntryType 'Sales',
        ' and a width of 0 hides the ID column.
        If Not LocalUsrRole.FindSales Then
            MessageBox.Show("You are not authorised to find sales")
        Else
            Try
                With New ZENVAREX.Dialogs.ListBrow
                    .WindowSize = New System.Drawing.Size(720, 500)
                    .CaptionList = "Voucher,Date,Name,Amount,ID"
                    .WidthList = "200,100,300,100,0"
                    .CloseSupportForFilteredBlank = True : .BinarySearch = True
                    ' Show returns the hID of the chosen row, or Nothing when nothing is picked;
                    ' only a positive hID moves the navigator.
                    Dim MyVar As Object = .Show("SELECT voucher_id,journal_dt,CrAccNm,dr_amt,hID FROM AccountsLedger WHERE dr_side=0 AND EntryType='Sales' ORDER BY journal_dt", "hID", "CrAccNm", "Sales List", , CType(3, Byte))
                    If MyVar Is Nothing = False Then
                        If MyVar > 0 Then
                            With RecNavigator1 : .GotoID(MyVar) : End With
                        End If
                    End If
                End With
            Catch ex As Exception
                HisabGST.HisabError.clsCommon.ShowError(ex)
            End Try
        End If
    End Sub

    Private Sub btnDosBill_Click(sender As Object, e As EventArgs)
        Try
            If obs.Count > 0 Then
                Dim bls As New ArrayList
            Else
                MessageBox.Show("No record")
            End If
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub dtJournalDt_Validated(sender As Object, e As EventArgs) Handles dtJournalDt.Validated
        ' Applies the same date rule as BeforeSave when the user leaves the date field, but only
        ' warns and refocuses; BeforeSave is what blocks the save.
        If LocalUsrRole.EditSalesDtBound Then
            If oAEM1.addmode Then
                Dim nDays As Integer = 0
                ' A date one day back gives 1 and passes, two days back gives 2 and warns.
                nDays = DateDiff(DateInterval.Day, dtJournalDt.Value, Now)
                If nDays > 1 Then
                    MessageBox.Show("You are not authorised to add sales other than system date") : dtJournalDt.Focus()
                Else
                End If
            Else
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Opens the route customer list for the selected route in "Sales" mode and returns the chosen
    ''' value, or Nothing if an error occurs.
    ''' </summary>
    Private Function ShowCustomerList() As String
        Try
            Dim Frm As New CustomerListRoute
            Frm.myRouteID = cboRoute.SelectedValue
            Frm.myEntryMode = "Sales"
            Frm.ShowDialog() : Frm.Close()
            ' myChoice is read after Close; the Frm reference still holds the value.
            Return Frm.myChoice
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex) : Return Nothing
        End Try
    End Function

    Private Sub StockTransfer_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            If obs.Count > 0 Then
            Else

            End If
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnFind_MouseDown(sender As Object, e As MouseEventArgs) Handles btnFind.MouseDown
        Try
            ' A right click opens the same browser as a left click, but the third argument is
            ' voucher_id instead of CrAccNm.
            If e.Button = MouseButtons.Right Then
                With New ZENVAREX.Dialogs.ListBrow
                    .WindowSize = New System.Drawing.Size(720, 500)
                    .CaptionList = "Voucher,Date,Name,Amount,ID"
                    .WidthList = "200,100,300,100,0"
                    .CloseSupportForFilteredBlank = True : .BinarySearch = True
                    Dim MyVar As Object = .Show("SELECT voucher_id,journal_dt,CrAccNm,dr_amt,hID FROM AccountsLedger WHERE dr_side=0 AND EntryType='Sales' ORDER BY journal_dt", "hID", "voucher_id", "Sales List", , CType(3, Byte))
                    If MyVar Is Nothing = False Then
                        If MyVar > 0 Then
                            With RecNavigator1 : .GotoID(MyVar) : End With
                        End If
                    End If
                End With

            End If
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeAdd(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        ' Adding needs the AddSales right; without it the add is cancelled before OnAddEdit sets a
        ' default date.
        If Not LocalUsrRole.AddSales Then
            MessageBox.Show("You are not authorised to add sales")
            e.Cancel = True
        End If
    End Sub
End Class
End Namespace
