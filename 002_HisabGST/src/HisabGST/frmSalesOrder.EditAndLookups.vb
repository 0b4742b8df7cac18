' Handles editing a saved sales order and the lookups used while entering one. EditSalesOrder
' reads the header fields of the form into SQL parameters and sends them to usp_EditSalesOrder,
' with the current record of obs identifying the journal to change. The route and customer events
' fill cboRoute and cboCrAc through modal dialogs and then copy the customer's name and identifier
' into txtName and txtAddress. Which event fills the customer details depends on
' oOPTION1.ShowCustomerListByRoute: when it is set, leaving the route does it; when it is not,
' leaving the journal date in add mode does it. The two find handlers open a list browser over
' AccountsLedger and move RecNavigator1 to the chosen row.
Imports Newtonsoft.Json
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors
Imports HisabSys
Imports HisabSys.AEM
Imports HisabSys.DataMaster


Namespace HisabGST
Partial Public Class frmSalesOrder
    Inherits HisabSys.oFormBase

#Region "Methods"
    ''' <summary>
    ''' Saves the header of the current sales order through usp_EditSalesOrder and shows the
    ''' procedure's message when it reports failure. Any exception is passed to MyError.Show and the
    ''' routine returns without clearing lsCrNoteGUID.
    ''' </summary>
    Private Sub EditSalesOrder()
        Try
            'dr_amt,dr_side,entryScreen,AddDescription,LessDescription'

            If cboRoute.SelectedIndex = -1 Then
                ' Without a selected route, SelectedValue would be empty when @ID1 is built below,
                ' so a fixed route value is put in first.
                cboRoute.SelectedValue = 77

            End If

            ' After the call, element 0 of this list is read as a success flag and element 2 as a
            ' message. The parameters below must therefore go after whatever this collection
            ' already holds, and their order must not be rearranged around those entries.
            Dim myParams As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            ' ToLongDateString keeps only the date, so any time of day on dtJournalDt is not sent.
            Dim p As SqlParameter = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.DateTime, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim voucher_id As SqlParameter = oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.NVarChar, txtVouNum.Text, ParameterDirection.Input)
            Dim EntryType As SqlParameter = oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "SalesOrder", ParameterDirection.Input)
            Dim journal_remarks As SqlParameter = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.NVarChar, txtNarration.Text.ToString, ParameterDirection.Input)
            ' The debit account is a fixed ID, and only the credit account comes from the form.
            ' cboCrAc.SelectedValue.ToString throws when no customer is selected, which sends the
            ' routine to the Catch before anything is saved.
            Dim DrAccID As SqlParameter = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 29, ParameterDirection.Input)
            Dim CrAccID As SqlParameter = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue.ToString(), ParameterDirection.Input)
            Dim dr_amt As SqlParameter = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Text, ParameterDirection.Input)
            ' The debit side and the entry type/screen codes are constants for this screen, not
            ' values the user can change.
            Dim dr_side As SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim entryScreen As SqlParameter = oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "SalesOrder", ParameterDirection.Input)
            Dim AddDescription As SqlParameter = oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.NVarChar, txtAddDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim LessDescription As SqlParameter = oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.NVarChar, txtLessDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim update_by As SqlParameter = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, HisabSys.oLIB.update_by.ToString(), ParameterDirection.Input)
            Dim AddAmt As SqlParameter = oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, txtAddAmt.Value.ToString(), ParameterDirection.Input)
            Dim LessAmt As SqlParameter = oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, txtLessAmt.Value.ToString(), ParameterDirection.Input)
            Dim RoundOffAmt As SqlParameter = oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, txtRoundOffAmt.Value.ToString(), ParameterDirection.Input)
            Dim tax_amt As SqlParameter = oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, txtVAT.Text, ParameterDirection.Input)
            Dim ID1 As SqlParameter = oSQL.Paramertic.MkParam("@ID1", SqlDbType.Int, cboRoute.SelectedValue, ParameterDirection.Input)
            Dim T1 As SqlParameter = oSQL.Paramertic.MkParam("@T1", SqlDbType.NVarChar, txtName.Text, ParameterDirection.Input)
            Dim T11 As SqlParameter = oSQL.Paramertic.MkParam("@T11", SqlDbType.NVarChar, txtAddress.Text, ParameterDirection.Input)

            ' Memo flag and adjustment fields are sent as zero or blank, except for the reference,
            ' which carries lsCrNoteGUID. That field is cleared after a successful call.
            Dim is_memo As SqlParameter = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim AdjDescription As SqlParameter = oSQL.Paramertic.MkParam("@AdjDescription", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim AdjAmt As SqlParameter = oSQL.Paramertic.MkParam("@AdjAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim AdjReferance As SqlParameter = oSQL.Paramertic.MkParam("@AdjReferance", SqlDbType.NVarChar, lsCrNoteGUID, ParameterDirection.Input)

            Dim CessAmt As SqlParameter = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCess.Value.ToString(), ParameterDirection.Input)
            ' The GUID of the record under obs.Current is what ties this edit to an existing
            ' journal. The edit must run while the navigator still points at the order being
            ' changed.
            Dim journalGUID As SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, obs.Current("journalGUID").ToString(), ParameterDirection.Input)
            ' The spare text, date, number and ID slots not used by this screen are sent blank or
            ' zero so the procedure receives its full parameter set.
            Dim T2 As SqlParameter = oSQL.Paramertic.MkParam("@T2", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim T3 As SqlParameter = oSQL.Paramertic.MkParam("@T3", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim D2 As SqlParameter = oSQL.Paramertic.MkParam("@D2", SqlDbType.NVarChar, Nothing, ParameterDirection.Input)
            Dim N2 As SqlParameter = oSQL.Paramertic.MkParam("@N2", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim ID2 As SqlParameter = oSQL.Paramertic.MkParam("@ID2", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim TCSamount As SqlParameter = oSQL.Paramertic.MkParam("@TCSamount", SqlDbType.Decimal, txttcs.Value.ToString(), ParameterDirection.Input)
            Dim ID3 As SqlParameter = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)
            ' @ID3 stays 0 when no cost centre is selected or when its value is below 1. For
            ' example, -1 or 0 gives 0, and 5 gives 5.
            If cboCostCentre.SelectedValue IsNot Nothing Then
                If cboCostCentre.SelectedValue < 1 Then
                    ID3 = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)
                Else
                    ID3 = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, cboCostCentre.SelectedValue, ParameterDirection.Input)
                End If
            End If

            Dim AddlCessAmt As SqlParameter = oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim BuyerOrderNo As SqlParameter = oSQL.Paramertic.MkParam("@BuyerOrderNo", SqlDbType.NVarChar, TxtBuyerOrderNo.Text.Trim(), ParameterDirection.Input)
            Dim BuyerOrderDate As SqlParameter = oSQL.Paramertic.MkParam("@BuyerOrderDate", SqlDbType.NVarChar, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            ' Each optional date follows the same rule. An empty editor sends SqlDateTime.Null.
            ' Otherwise the long date string is sent as NVarChar and the time part is dropped.
            If DtBuyerOrderDate.IsEmpty Then
                BuyerOrderDate = oSQL.Paramertic.MkParam("@BuyerOrderDate", SqlDbType.NVarChar, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                BuyerOrderDate = oSQL.Paramertic.MkParam("@BuyerOrderDate", SqlDbType.NVarChar, DtBuyerOrderDate.Value.ToLongDateString(), ParameterDirection.Input)
            End If

            Dim BuyerRefNo As SqlParameter = oSQL.Paramertic.MkParam("@BuyerRefNo", SqlDbType.NVarChar, TxtBuyerRefNo.Text.Trim(), ParameterDirection.Input)
            Dim DeliveryDate As SqlParameter = oSQL.Paramertic.MkParam("@DeliveryDate", SqlDbType.NVarChar, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            ' Same null-or-date-string rule for the delivery date.
            If DtDeliveryDate.IsEmpty Then
                DeliveryDate = oSQL.Paramertic.MkParam("@DeliveryDate", SqlDbType.NVarChar, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                DeliveryDate = oSQL.Paramertic.MkParam("@DeliveryDate", SqlDbType.NVarChar, DtDeliveryDate.Value.ToLongDateString(), ParameterDirection.Input)
            End If
            Dim OurRefNo As SqlParameter = oSQL.Paramertic.MkParam("@OurRefNo", SqlDbType.NVarChar, TxtOurRefNo.Text.Trim(), ParameterDirection.Input)
            ' The approver is taken from the combo's visible text, not its selected value, so free
            ' text typed into it is saved as well.
            Dim ApprovedBy As SqlParameter = oSQL.Paramertic.MkParam("@ApprovedBy", SqlDbType.NVarChar, CboApprovedBy.Text.Trim(), ParameterDirection.Input)
            Dim ApprovedDate As SqlParameter = oSQL.Paramertic.MkParam("@ApprovedDate", SqlDbType.NVarChar, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            ' Same null-or-date-string rule for the approval date.
            If DtApprovedDate.IsEmpty Then
                ApprovedDate = oSQL.Paramertic.MkParam("@ApprovedDate", SqlDbType.NVarChar, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                ApprovedDate = oSQL.Paramertic.MkParam("@ApprovedDate", SqlDbType.NVarChar, DtApprovedDate.Value.ToLongDateString(), ParameterDirection.Input)
            End If

            Dim grossAmt As SqlParameter = oSQL.Paramertic.MkParam("@GrossAmt", SqlDbType.Decimal, txtGrossSales.Value.ToString(), ParameterDirection.Input)
            ' The order of these Add calls sets the position of every parameter in myParams.
            myParams.Add(p)
            myParams.Add(voucher_id)
            myParams.Add(EntryType)
            myParams.Add(journal_remarks)
            myParams.Add(DrAccID)
            myParams.Add(CrAccID)
            myParams.Add(dr_amt)
            myParams.Add(dr_side)
            myParams.Add(entryScreen)
            myParams.Add(AddDescription)
            myParams.Add(LessDescription)
            myParams.Add(update_by)
            myParams.Add(AddAmt)
            myParams.Add(LessAmt)
            myParams.Add(RoundOffAmt)
            myParams.Add(tax_amt)
            myParams.Add(ID1)
            myParams.Add(T1)
            myParams.Add(T11)
            myParams.Add(is_memo)
            myParams.Add(AdjDescription)
            myParams.Add(AdjAmt)
            myParams.Add(AdjReferance)
            myParams.Add(CessAmt)
            myParams.Add(journalGUID)
            myParams.Add(T2)
            myParams.Add(T3)
            myParams.Add(D2)
            myParams.Add(N2)
            myParams.Add(ID2)
            myParams.Add(TCSamount)
            myParams.Add(ID3)
            myParams.Add(AddlCessAmt)
            myParams.Add(BuyerOrderNo)
            myParams.Add(BuyerOrderDate)
            myParams.Add(BuyerRefNo)
            myParams.Add(DeliveryDate)
            myParams.Add(OurRefNo)
            myParams.Add(ApprovedBy)
            myParams.Add(ApprovedDate)
            myParams.Add(grossAmt)

            ' Runs against the business data connection. The results come back through the
            ' parameter list, which is why myParams is inspected afterwards instead of a return
            ' value.
            oSQL.Paramertic.RunStored("usp_EditSalesOrder", eConnString.BussinessOrData,
                        myParams,
                        -100)

            ' A SqlBoolean False in element 0 means the procedure refused the edit, and the text
            ' in element 2 is shown to the user. A True result needs no further action here.
            If CType(myParams(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(myParams(2).Value.ToString())

            Else

            End If
            ' Reached only when no exception occurred. This keeps the credit note reference from
            ' being sent again with a later edit.
            lsCrNoteGUID = ""

        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

#End Region

#Region "Form Event"

    ''' <summary>
    ''' Opens the list master dialog so routes can be added or changed, then reloads cboRoute and
    ''' tries to keep the route that was selected before.
    ''' </summary>
    Private Sub lblRoute_DoubleClick(sender As Object, e As EventArgs) Handles lblRoute.DoubleClick
        ' The current route is captured before the dialog opens because replacing DataSource below
        ' resets the combo's selection.
        Dim RouteID As Integer = 0

        If cboRoute.SelectedItem IsNot Nothing Then
            RouteID = cboRoute.SelectedValue
        Else
            RouteID = 0
        End If
        Try
            ' The form is dimmed while the modal dialog is open and restored once it has been
            ' disposed.
            Me.Opacity = 0.1
            Dim OBJ As New ListMaster
            OBJ.ShowDialog()
            OBJ.Dispose()
            OBJ = Nothing
            Me.Opacity = 1
            ' Routes are the ListMaster rows with underGroupID 2, sorted by name. The combo is
            ' rebound so that entries added in the dialog appear.
            cboRoute.DataSource = oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=2 ORDER BY nm", eConnString.BussinessOrData, -100)
            ' A remembered ID of 0 means nothing was selected, so the combo is left empty.
            ' Otherwise the old route is reselected if it still exists.
            If RouteID = 0 Then
                cboRoute.SelectedIndex = -1
            Else
                cboRoute.SelectedValue = RouteID
            End If

            cboRoute.SelectedValue = RouteID
            Call Refresh()
        Catch ex As Exception
            MyError.Show(ex, True)

        End Try
    End Sub
    ''' <summary>
    ''' Keyboard version of the label double-click: F4 in the route combo opens the same dialog and
    ''' reloads the list. The selected route is read on every key, but only F4 acts on it.
    ''' </summary>
    Private Sub cboRoute_KeyDown(sender As Object, e As KeyEventArgs) Handles cboRoute.KeyDown
        Dim RouteID As Integer = 0

        If cboRoute.SelectedItem IsNot Nothing Then
            RouteID = cboRoute.SelectedValue
        Else
            RouteID = 0
        End If

        Try
            If e.KeyCode = Keys.F4 Then
                Me.Opacity = 0.1
                Dim OBJ As New ListMaster
                OBJ.ShowDialog()
                OBJ.Dispose()
                OBJ = Nothing
                Me.Opacity = 1
                ' Same route query as the label handler, so both ways of opening the dialog give
                ' the same list.
                cboRoute.DataSource = oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=2 ORDER BY nm", eConnString.BussinessOrData, -100)
                If RouteID = 0 Then
                    cboRoute.SelectedIndex = -1
                Else
                    cboRoute.SelectedValue = RouteID
                End If

                cboRoute.SelectedValue = RouteID
                Call Refresh()

            End If
        Catch ex As Exception
            MyError.Show(ex, True)

        End Try
    End Sub
    ''' <summary>
    ''' Runs when focus leaves the route combo. It always opens the customer list for the chosen
    ''' route and takes the customer picked there. Name and address are filled only when the
    ''' route-based customer option is on.
    ''' </summary>
    Private Sub cboRoute_Validated(sender As Object, e As EventArgs) Handles cboRoute.Validated
        Try

            Dim intCustoerList As Integer = 0
            intCustoerList = ShowCustomerList()
            ' ShowCustomerList returns 0 when nothing is chosen or the dialog fails, so any value
            ' above 0 is treated as a customer ID.
            If intCustoerList > 0 Then
                cboCrAc.SelectedValue = intCustoerList
            Else
                cboCrAc.SelectedIndex = -1
            End If
            If (oOPTION1.ShowCustomerListByRoute) Then
                ' The customer details are read only when a customer ended up selected. Otherwise
                ' the name and address boxes keep their current text.
                If cboCrAc.SelectedIndex > -1 Then
                    ' The display name and the identifier column both come from the AccountsList
                    ' row whose hID is the selected customer. The identifier is used as the
                    ' address.
                    txtName.Text = oSQL.Run.GetValue("SELECT nm FROM AccountsList WHERE hID = " + cboCrAc.SelectedValue.ToString, eConnString.BussinessOrData)
                    Dim ojGet As System.Object = oSQL.Run.GetValue("SELECT identifier FROM AccountsList WHERE hID = " + cboCrAc.SelectedValue.ToString, eConnString.BussinessOrData)
                    ' An empty identifier clears the address box instead of leaving the previous
                    ' customer's address in it.
                    If ojGet.ToString.Length > 0 Then
                        txtAddress.Text = ojGet.ToString
                    Else
                        txtAddress.Text = ""
                    End If
                End If
                ' Focus moves to btnEdit once the route-based flow is finished.
                btnEdit.Select()

            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try

    End Sub
    ''' <summary>
    ''' Left-click find: checks the user's FindSales right, then lists sales by customer name, with
    ''' address shown.
    ''' </summary>
    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        If LocalUsrRole.FindSales = False Then
            MessageBox.Show("You are not authorised to find sales")
            Exit Sub
        End If
        Try

            ' The caption and width lists line up one-to-one with the SELECT columns below. The
            ' width of 0 hides the hID column, which is still used as the return field.
            ZENVAREX.Dialogs.ListBrow.WindowSize = New System.Drawing.Size(920, 500)
            ZENVAREX.Dialogs.ListBrow.CaptionList = "Voucher,Date,Amount,Name,Address,ID"
            ZENVAREX.Dialogs.ListBrow.WidthList = "100,100,100,300,300,0"
            ZENVAREX.Dialogs.ListBrow.CloseSupportForFilteredBlank = True
            ZENVAREX.Dialogs.ListBrow.BinarySearch = True
            'Fill List
            Dim strSQLSales As String
            Dim strField As String
            Dim strFindCaption As String

            ' The list reuses RecNavigator1's current filter, so it shows only the records the
            ' navigator can move to. Rows are ordered by date and then voucher number.
            strSQLSales = "SELECT voucher_id,journal_dt,dr_amt,CrAccNm,CrAccIdentifier,hID FROM AccountsLedger WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY journal_dt,voucher_no"

            strField = "hID"
            strFindCaption = "Sales List"


            ' The third argument names the column the browser searches on, here the customer name.
            ' The value returned comes from the hID field.
            Dim SelID = ZENVAREX.Dialogs.ListBrow.Show(strSQLSales, strField, "CrAccNm", strFindCaption, Nothing, 3)

            ' Nothing or 0 means the browser was closed without a choice, and the navigator stays
            ' where it was.
            If Not SelID Is Nothing Then
                If SelID > 0 Then
                    With RecNavigator1
                        Call .GotoID(SelID)
                    End With
                End If
            End If

        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Right-click variant of find, searching by voucher instead of name. The FindSales check is
    ''' repeated here because this handler runs on its own, without the Click handler.
    ''' </summary>
    Private Sub btnFind_MouseDown(sender As Object, e As MouseEventArgs) Handles btnFind.MouseDown
        Try


            If e.Button = MouseButtons.Right Then
                If LocalUsrRole.FindSales = False Then
                    MessageBox.Show("You are not authorised to find sales")
                    Exit Sub
                End If
                ' Narrower window because the address column is left out. Captions and widths
                ' match the four visible columns plus the hidden hID.
                ZENVAREX.Dialogs.ListBrow.WindowSize = New System.Drawing.Size(620, 500)
                ZENVAREX.Dialogs.ListBrow.CaptionList = "Voucher,Date,Amount,Name,ID"
                ZENVAREX.Dialogs.ListBrow.WidthList = "100,100,100,300,0"
                ZENVAREX.Dialogs.ListBrow.CloseSupportForFilteredBlank = True
                ZENVAREX.Dialogs.ListBrow.BinarySearch = True
                'Fill List
                Dim strSQLSales As String
                Dim strField As String
                Dim strFindCaption As String

                strSQLSales = "SELECT voucher_id,journal_dt,dr_amt,CrAccNm,hID FROM AccountsLedger WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY journal_dt,voucher_no"

                strField = "hID"
                strFindCaption = "Sales List by Voucher"


                ' Searches on voucher_id, so typing in the browser finds a voucher number rather
                ' than a customer name.
                Dim SelID = ZENVAREX.Dialogs.ListBrow.Show(strSQLSales, strField, "voucher_id", strFindCaption, Nothing, 3)

                If Not SelID Is Nothing Then
                    If SelID > 0 Then
                        With RecNavigator1
                            Call .GotoID(SelID)
                        End With
                    End If
                End If
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the customer picker for the current route in Sales mode and returns the chosen
    ''' customer ID. It returns 0 when the dialog raises an error.
    ''' </summary>
    Private Function ShowCustomerList() As Integer
        Try


            Dim CustomerList As New CustomerListRoute
            ' The route is passed before ShowDialog so the dialog can use it when it loads. With
            ' no route selected, whatever SelectedValue holds is passed.
            CustomerList.myRouteID = cboRoute.SelectedValue
            CustomerList.myEntryMode = "Sales"
            CustomerList.ShowDialog()
            CustomerList.Close()
            ' myChoice is read after Close but before Dispose, while the dialog object is still
            ' usable.
            Dim intChoice As Integer = CustomerList.myChoice
            CustomerList.Dispose()
            Return intChoice
        Catch ex As Exception
            MyError.Show(ex, True)
            Return 0

        End Try

    End Function
    ''' <summary>
    ''' In add mode with the route-based option off, leaving the journal date starts customer
    ''' selection instead of leaving the route. Both paths use ShowCustomerList and fill name and
    ''' address the same way.
    ''' </summary>
    Private Sub dtJournalDt_Validated(sender As Object, e As EventArgs) Handles dtJournalDt.Validated
        Try
            If oAEM1.addmode Then
                If (oOPTION1.ShowCustomerListByRoute = False) Then
                    Dim intCustoerList As Integer = 0
                    ' The current cboRoute value is still passed to the picker, even though the
                    ' route-based option is off on this path.
                    intCustoerList = ShowCustomerList()
                    If intCustoerList > 0 Then
                        cboCrAc.SelectedValue = intCustoerList
                    Else
                        cboCrAc.SelectedIndex = -1
                    End If
                    If cboCrAc.SelectedIndex > -1 Then
                        txtName.Text = oSQL.Run.GetValue("SELECT nm FROM AccountsList WHERE hID = " + cboCrAc.SelectedValue.ToString, eConnString.BussinessOrData)
                        Dim ojGet As System.Object = oSQL.Run.GetValue("SELECT identifier FROM AccountsList WHERE hID = " + cboCrAc.SelectedValue.ToString, eConnString.BussinessOrData)
                        If ojGet.ToString.Length > 0 Then
                            txtAddress.Text = ojGet.ToString
                        Else
                            txtAddress.Text = ""
                        End If
                    End If
                    ' Focus moves to btnEdit after the customer is chosen, as in the route-based
                    ' path.
                    btnEdit.Select()
                End If
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub
#End Region

End Class
End Namespace
