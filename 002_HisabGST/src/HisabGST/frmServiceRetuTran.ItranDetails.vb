' Handles the item and detail logic of the sales-return entry form. Add, edit and delete first
' pass permission and limit checks, and each check can cancel the action through its
' CancelEventArgs. BeforeEdit and BeforeDel read tmpItemID, myReferance, lnConversionRatio and
' myMfgID from the current rows of obs and obs1, and the rest of the form works from those values.
' Rate and discount values are copied from the current item transaction into the entry fields. The
' form keeps one ItranDetails row per transaction in step with the invoice number, journal date
' and pre-GST choice. btnAdj lets the user pick a matching sales voucher, and BtnReplace writes
' that voucher onto the details rows of the current journal GUID.
Imports System.ComponentModel

Imports HisabGST.HisabError
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.ZENVAREX
Imports HisabSys.ZENVAREX.Dialogs
Imports HisabSys.oLIB
Imports HisabSys.oLIB.Strings

Namespace HisabGST
Partial Public Class frmServiceRetuTran
    Inherits HisabSys.oFormBase





    ''' <summary>
    ''' Only "Valid" and "Expiry" change anything, and any other ItemType leaves the fields as they
    ''' are. For "Expiry" the SaleReturnDiscCalculation option decides what happens: TRADE copies
    ''' the same values as "Valid", and MRP takes the bill rate from txtMrpAll. With any other
    ''' option value no field is set, but FillDiscounts still runs.
    ''' </summary>
    Private Sub TagValue(ItemType As String)
        Try
            If ItemType = "Valid" Then
                Me.txtBillRate.Text = obsItemTran.Current("billRate")
                Me.txtTradeRate.Text = obsItemTran.Current("TradeRate")

                Me.txtIDiscPer.Text = obsItemTran.Current("idiscPercent") + obsItemTran.Current("LotPercent")
                Me.txtTDiscPer.Text = obsItemTran.Current("TradeDiscPercent")

                ' The tax combo is chosen by the item's taxID from items, keyed on tmpItemID, so
                ' tmpItemID must already hold the current item.
                Me.cboTaxPercent.SelectedValue = oSQL.Run.GetValue("SELECT taxID FROM items WHERE hID = " & tmpItemID.ToString)
            ElseIf ItemType = "Expiry" Then
                If oOPTION1.SaleReturnDiscCalculation.ToUpper.Trim = "TRADE" Then
                    Me.txtBillRate.Text = obsItemTran.Current("billRate")
                    Me.txtTradeRate.Text = obsItemTran.Current("TradeRate")

                    Me.txtIDiscPer.Text = obsItemTran.Current("idiscPercent") + obsItemTran.Current("LotPercent")
                    Me.txtTDiscPer.Text = obsItemTran.Current("TradeDiscPercent")

                    Me.cboTaxPercent.SelectedValue = oSQL.Run.GetValue("SELECT taxID FROM items WHERE hID = " & tmpItemID.ToString)
                ElseIf oOPTION1.SaleReturnDiscCalculation.ToUpper.Trim = "MRP" Then
                    Me.txtBillRate.Text = Me.txtMrpAll.Value
                End If
                ' FillDiscounts runs only on the "Expiry" path, after the rates have been set. The
                ' "Valid" path does not recalculate discounts here.
                FillDiscounts()


            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Resets the per-item working values before a new item is entered. The conversion ratio starts
    ''' at 1 instead of 0; the other values start at 0. BeforeEdit loads the real ratio from obs1.
    ''' </summary>
    Private Sub InitializeVariable()
        Try
            tmpItemID = 0
            myMfgID = 0

            lnConversionRatio = 1
            lnNetTradeRate = 0

            TradeDiscBeforeChange = 0
            IDiscBeforeChange = 0
            EDBeforeChange = 0

            myTradeDisc = 0
            myItemDisc = 0
            myED = 0

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeAdd(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeAdd
        ' The permission check runs outside the Try, so a missing right cancels the add before the
        ' item limit is checked.
        If LocalUsrRole.AddSalesReturn = False Then
            MessageBox.Show("You are not authorised to add sales return")
            e.Cancel = True : Return
        End If

        Try
            ' The limit is inclusive: with max_bill 20, a grid that already holds 20 rows cancels
            ' the add.
            If Me.DataGridView1.RowCount >= oOPTION1.max_bill Then
                MessageBox.Show("Max Item Reached") : e.Cancel = True : Return
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub oAEM1_BeforeEdit(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeEdit
        If LocalUsrRole.EditSalesReturn = False Then
            MessageBox.Show("You are not authorised to edit sales return")
            e.Cancel = True : Return
        End If

        Try
            ' The navigator is refreshed before obs is read, so that Count and Current reflect the
            ' record being edited.
            Me.RecNavigator1.DeRefresh()

            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True : Return
            End If

            Me.tmpItemID = obs.Current.item("itemid")
            ' Keeps the quantity as it was before the edit, so that stock can be compared after
            ' the change.
            StockBeforeEdit = txtTotQty.Value

            myReferance = oSQL.Run.GetValue("SELECT referance FROM ItemTran WHERE hID = " & obs.Current.item("hID").ToString)
            Me.lnConversionRatio = obs1.Current.item("ConversionRatio")
            myMfgID = oSQL.Run.GetValue("SELECT mfgID FROM items WHERE hID = " & tmpItemID.ToString)
        Catch ex As Exception
            clsCommon.ShowError(ex)
            Return
        End Try

    End Sub

    Private Sub oAEM1_BeforeDel(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeDel
        If LocalUsrRole.DeleteSalesReturn = False Then
            MessageBox.Show("You are not authorised to delete sales return")
            e.Cancel = True : Return
        End If


        If obs.Count = 0 Then
            MessageBox.Show("No record") : e.Cancel = True : Return
        End If

        Me.myReferance = oSQL.Run.GetValue("SELECT referance FROM ItemTran WHERE hID = " & obs.Current.item("hID").ToString)

        ' Counts other ItemTran rows (different hID) for the same item from obs1 that carry the
        ' same referance. Any such row blocks the delete. For example, a count of 1 gives "Live
        ' transaction present". A Nothing result lets the delete go ahead.
        Dim ans As Object = oSQL.Run.GetValue("SELECT count(referance) FROM ItemTran WHERE hID <> " & obs.Current.item("hID").ToString & _
                                              " AND itemID = " & obs1.Current.item("hID").ToString & " AND referance = " & myReferance.ToSave, eConnString.BussinessOrData)
        If Not ans Is Nothing Then
            If ans > 0 Then
                MessageBox.Show("Live transaction present") : e.Cancel = True : Return
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps at most one ItranDetails row per ItranID. If no row exists, one is inserted, with
    ''' PurchaseDate Null when the date is empty. If a row exists and the journal date is empty, the
    ''' row is deleted. Otherwise the row is updated. Errors appear in message boxes and are not
    ''' rethrown, so the caller carries on.
    ''' </summary>
    Private Sub InsertUpdateItemtranDetails(hID As Integer)
        Dim ans As Integer = oSQL.Run.GetCount("ItranDetails", "ItranID", eConnString.BussinessOrData, "ItranID = " & hID.ToString)

        If ans = 0 Then
            Dim tbl As String = "ItranDetails"
            Dim Flds As String = "ItranID,JournalID,journalGUID,PurchaseInvoice,PurchaseDate,brforegst,create_user"
            ' brforegst stores the pre-GST combo's SelectedIndex, and create_user takes update_by.
            Dim valu As String = hID.ToString & "," & _
                                    _myJournalID.ToString & "," & _
                                    _myHguid.ToSave & "," & _
                                    Me.txtInvoiceNo.Text.ToString.ToSave & "," & _
                                    If(Me.dtJournalDt.IsEmpty, "Null", CDate(Me.dtJournalDt.Value).ToLongDateString.ToSave) & "," & _
                                    cboPreGST.SelectedIndex.ToString & "," & _
                                    update_by.ToString

            With New oSQL.Run
                Try
                    .InsertCommand(tbl, Flds, valu, eConnString.BussinessOrData)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
                Finally

                End Try
            End With
        Else
            If Me.dtJournalDt.IsEmpty Then
                Dim tbl As String = "ItranDetails"
                Dim expr As String = oLIB.GetExpr("ItranID", hID, eDataType.Numeric)
                oSQL.Run.DeleteCommand(tbl, expr, eConnString.BussinessOrData)
                Return
            End If
            Dim sqlItran As New sUpdateSQL
            With sqlItran
                .TABLEc = "ItranDetails"

                .SETc = oLIB.GetExpr("PurchaseInvoice", Me.txtInvoiceNo.Text.ToString) & "," & _
                        If(Me.dtJournalDt.IsEmpty, "PurchaseDate = NULL", oLIB.GetExpr("PurchaseDate", CDate(Me.dtJournalDt.Value).ToLongDateString, eDataType.DateSQL)) & "," & _
                        oLIB.GetExpr("brforegst", cboPreGST.SelectedIndex.ToString, eDataType.Numeric)

                ' Only the row keyed by this ItranID is updated.
                .WHEREc = "ItranID = " & hID.ToString

            End With
            With New oSQL.Run
                Try
                    .UpdateCommand(sqlItran.GetSql)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
                Finally

                End Try
            End With
        End If


    End Sub
    Private Sub txtMrpAll_Validating(sender As Object, e As CancelEventArgs) Handles txtMrpAll.Validating
        ' The check runs only when both the transaction and item sources have rows. e.Cancel is
        ' never set, so focus can still leave the field.
        If obs.Count > 0 And obs1.Count > 0 Then
            Try
                '20150316 - To show popup
                If showPopUp() Then
                    Me.Select()
                    Me.txtBatch.Select()
                    Return
                End If
                If Me.txtMrpAll.Value > 0 Then
                    MessageBox.Show("Sorry no previous referance found")
                    Me.txtInvoiceNo.Select()
                End If

                ' This block is independent of the MRP check above. When both conditions hold,
                ' both messages appear one after the other.
                If Me.tmpItemID > 0 Then
                    MessageBox.Show("MRP blank")
                    ShowDgvPreviousSales(Me.tmpItemID)
                    Me.txtInvoiceNo.Select()
                End If
            Catch ex As Exception
                clsCommon.ShowError(ex)
            End Try
        End If
    End Sub

    Private Sub oAEM1_AfterDel(sender As Object, e As CancelEventArgs) Handles oAEM1.AfterDel
        ' After a delete the navigator is refreshed first, then the fields are refilled for
        ' whichever record becomes current.
        Me.RecNavigator1.Refresh()
        fillvalueOnNavigation()
    End Sub


    Private Sub btnAdj_Click(sender As Object, e As EventArgs) Handles btnAdj.Click
        If LocalUsrRole.FindSales = False Then
            MessageBox.Show("You are not authorised to find sales") : Return
        End If

        Try
            ListBrow.WindowSize = New Size(920, 500)
            ListBrow.CaptionList = "Voucher,Date,Amount,Name,Address,ID"
            ' A width of 0 hides the ID column while still letting the browser return hID.
            ListBrow.WidthList = "100,100,100,300,300,0"
            ListBrow.CloseSupportForFilteredBlank = True
            ListBrow.BinarySearch = True

            ' Lists sales vouchers on the credit side for the current customer, dated on or before
            ' the journal date, whose amount exceeds the return's NetAmt. For example, a NetAmt of
            ' 1500.50 keeps only vouchers above that amount. NetAmt is converted with the
            ' invariant culture so the SQL always gets a dot as the decimal separator.
            Dim sql As String = "SELECT voucher_id,journal_dt,dr_amt,CrAccNm,CrAccIdentifier,hID " & _
            "FROM AccountsLedger WHERE dr_side=0 AND entryScreen='Sales' " & _
              " AND EntryType='Sales' AND CrAccID=" & Me._myCustomerID.ToString & _
              " AND journal_dt<=" & Me._myJournalDate.ToSaveSql & _
              " AND dr_amt>" & System.Convert.ToString(obsTotal.Current.item("NetAmt"), System.Globalization.CultureInfo.InvariantCulture) & " ORDER BY journal_dt,voucher_no"

            Dim id As String = "hID"
            Dim Nm As String = "CrAccNm"
            Dim pnm As String = "Sales List"
            Dim result As Object = ListBrow.Show(sql, id, Nm, pnm)

            If Not result Is Nothing Then
                ' A positive hID means a voucher was chosen. Its voucher_id and journal_dt are
                ' read back separately into the matched fields.
                If result > 0 Then
                    Me.txtInvoiceMatched.Text = oSQL.Run.GetValue("SELECT voucher_id FROM AccountsLedger WHERE hID = " & result.ToString)
                    Me.dtInvoiceDtMatched.Value = oSQL.Run.GetValue("SELECT journal_dt FROM AccountsLedger WHERE hID = " & result.ToString)
                End If
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try


    End Sub
    Private Sub BtnReplace_Click(sender As Object, e As EventArgs) Handles BtnReplace.Click
        Try
            If obs.Count > 0 Then
                Dim sqlItran As New sUpdateSQL
                With sqlItran
                    .TABLEc = "ItranDetails"

                    ' Writes the matched invoice and date into ItranDetails and sets brforegst to
                    ' false.
                    .SETc = oLIB.GetExpr("PurchaseInvoice", Me.txtInvoiceMatched.Text.ToString.Trim) & "," & _
                    oLIB.GetExpr("PurchaseDate", Dates.ToSave(Me.dtInvoiceDtMatched.Value.ToLongDateString), eDataType.DateSQL) & "," & _
                     oLIB.GetExpr("brforegst", 0, eDataType.TrueFalse)

                    ' The filter is on journalGUID, not ItranID, so every details row of the
                    ' current journal is updated together.
                    .WHEREc = "journalGUID=" & _myHguid.ToSave

                End With
                oSQL.Run.UpdateCommand(sqlItran.GetSql, eConnString.BussinessOrData)
                ' Returns to the same record so that the form shows the values just saved.
                Me.RecNavigator1.GotoID(obs.Current.Item("hID"))
                Me.Refresh()
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

End Class

End Namespace
