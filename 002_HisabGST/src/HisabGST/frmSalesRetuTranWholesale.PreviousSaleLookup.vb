' Looks up an earlier sale of the chosen item and saves per-customer item discount values for the
' wholesale sales-return form. showPopUp searches CurrentItemTran in the current data and then
' through up to three previous-year connections. It loads the single row whose hID an oLookList1
' lookup returns, and copies its batch, expiry, MRP, invoice, date and quantity into the form.
' InsertUpdateItemDiscChart writes ReturnIdiscPercent and EDamt into item_discount for
' _myCustomerID and the item in obs1.Current, updating the row if it exists and inserting it if
' not. NumSql turns typed numbers into text that can be placed in the SQL.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.DafaBase1
Imports HisabGST.HisabError

Namespace HisabGST
Partial Public Class frmSalesRetuTranWholesale
    Inherits HisabSys.oFormBase


    ''' <summary>
    ''' Parses with the user's culture and re-emits with the invariant culture, so the decimal
    ''' separator is always a dot. For example, "1,234.50" under a comma-grouping culture becomes
    ''' "1234.50", and "12,5" under a comma-decimal culture becomes "12.5". Empty or non-numeric
    ''' text throws instead of producing SQL.
    ''' </summary>
    Private Function NumSql(ByVal value As String) As String
        Return Decimal.Parse(value, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.CurrentCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Runs two independent passes over the same item_discount row, keyed by customer and item. The
    ''' first pass stores the return discount percent and the second stores EDamt. Each pass counts
    ''' the existing rows, then either updates the row or inserts a new one.
    ''' </summary>
    Private Sub InsertUpdateItemDiscChart()
        Try
            ' The FixedPerc case is deliberately empty; only the item-wise customer-wise mode
            ' writes anything.
            Select Case myItemDisc
                Case eItemDisc.FixedPerc
                Case eItemDisc.itemWiseCustomerWiseDisc
                    Dim tmpCount As Object
                    ' A non-zero count selects the update path. tmpCount is an Object, so the
                    ' comparison with 0 is late-bound.
                    tmpCount = oSQL.Run.GetValue("SELECT count(Customerid) FROM item_discount WHERE Customerid= " & _myCustomerID.ToString & " AND ItemID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    ' If the count query yields Nothing, neither the update nor the insert runs
                    ' for this pass.
                    If Not tmpCount Is Nothing Then
                        If tmpCount > 0 Then
                            Dim up As sUpdateSQL
                            up.TABLEc = "item_discount"
                            ' The SET clause is built through oLIB.GetExpr from the discount
                            ' textbox, typed as numeric.
                            up.SETc = oLIB.GetExpr("ReturnIdiscPercent", txtIDiscPer.Text.ToString, eDataType.Numeric)
                            up.WHEREc = "customerid= " & _myCustomerID.ToString & " AND ItemID = " & obs1.Current("hID").ToString
                            Try
                                oSQL.Run.UpdateCommand(up.GetSql)
                            Catch ex As Exception
                                ' Failures of the update are shown to the user here and not
                                ' rethrown, so the EDamt pass below still runs.
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally

                            End Try

                        Else

                            ' This is the insert path. The column list and the value list must
                            ' stay in the same order: customer, item, then value.
                            Dim s1 As String = "item_discount"
                            Dim s2 As String = "Customerid,itemID,ReturnIdiscPercent"
                            ' NumSql throws on empty text. The handler below then reports it, and
                            ' the duty block still runs.
                            Try
                                Dim s3 As String = _myCustomerID.ToString & "," & obs1.Current("hID").ToString & "," & NumSql(txtIDiscPer.Text)
                                oSQL.Run.InsertCommand(s1, s2, s3, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally

                            End Try
                        End If

                    End If

            End Select

            ' This pass runs after the discount pass. If the discount pass has just inserted the
            ' row, this count finds it, and EDamt is written by update rather than by a second
            ' insert.
            Select Case myED
                Case eItemDisc.FixedPerc
                Case eItemDisc.itemWiseCustomerWiseDisc
                    ' This is the same customer-and-item count as above, repeated so that it sees
                    ' any row written by the first pass.
                    Dim tmpCount As Object = oSQL.Run.GetValue("SELECT count(Customerid) FROM item_discount WHERE Customerid= " & _myCustomerID.ToString & " AND ItemID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    If Not tmpCount Is Nothing Then
                        If tmpCount > 0 Then
                            Dim up As sUpdateSQL
                            up.TABLEc = "item_discount"
                            ' EDamt takes its value from txtTaxSuff, not from the discount field.
                            up.SETc = oLIB.GetExpr("EDamt", txtTaxSuff.Text.ToString, eDataType.Numeric)
                            up.WHEREc = "customerid= " & _myCustomerID.ToString & " AND ItemID = " & obs1.Current("hID").ToString
                            Try
                                oSQL.Run.UpdateCommand(up.GetSql)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally

                            End Try

                        Else

                            Dim s1 As String = "item_discount"
                            Dim s2 As String = "customerid,itemID,EDamt"
                            ' Here s3 is built outside the inner Try. A parse failure in NumSql
                            ' therefore skips the insert and is reported by the outer handler
                            ' through clsCommon.ShowError, not by the MessageBox pair.
                            Dim s3 As String = _myCustomerID.ToString & "," & obs1.Current("hID").ToString & "," & NumSql(txtTaxSuff.Text)
                            Try
                                oSQL.Run.InsertCommand(s1, s2, s3, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally

                            End Try
                        End If

                    End If
            End Select

        Catch ex As Exception
            ' Catches anything not handled by the inner blocks, such as a failing count query or
            ' the NumSql error above.
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' After oAEM1 finishes preparing data on cancel, this handler restores keyboard behaviour. It
    ''' makes Esc press btnExit through the form's CancelButton, re-enables oAEM1's Esc cancel, and
    ''' puts focus on btnAdd for the next entry.
    ''' </summary>
    Private Sub oAEM1_AfterReadyDataOnCancel() Handles oAEM1.AfterReadyDataOnCancel
        Try
            Me.CancelButton = btnExit
            oAEM1.CancelByEsc = True
            btnAdd.Select()

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows frmItemList modally and returns its myChoice value. If anything throws, the error is
    ''' shown and the function falls off the end, returning the Integer default of 0.
    ''' </summary>
    Private Function ShowItemList() As Integer
        Try
            Dim myfrm As New frmItemList
            myfrm.ShowDialog()
            myfrm.Dispose()
            Return myfrm.myChoice
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns whether a previous sale row was loaded. It has no declared type, so it returns an
    ''' Object that holds a Boolean. The search order is: current data, then previous year 1, 2 and
    ''' 3. At each earlier year it tries this customer's sales before any customer's sales. The
    ''' first stage that yields a row stops the search.
    ''' </summary>
    Private Function showPopUp()
        Try
            Dim found As Boolean = False
            Dim cou_Pre As Integer = 0
            Dim cou_Pre2 As Integer = 0
            Dim cou_CurrAmt_in_Pre As Integer
            ' Clearing the source first means that when no branch loads a row, Count is 0 and
            ' nothing is copied into the form.
            obsItemTran.DataSource = Nothing
            ' MRP is formatted with the invariant culture so the SQL always gets a dot decimal;
            ' for example, 12.5 becomes "12.5".
            Dim mrpAllSql As String = Convert.ToDecimal(txtMrpAll.Value).ToString(System.Globalization.CultureInfo.InvariantCulture)
            cou_Pre = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0 AND (batch =" & oLIB.Strings.ToSave(txtBatch.Text) & " OR mrpall = " & mrpAllSql & ")")

            ' When a batch or a positive MRP is entered, the count keeps only rows matching either
            ' of them. With neither, it counts every dr_side = 0 row for this item and customer.
            If txtBatch.Text.Trim <> "" Or txtMrpAll.Value > 0 Then
                cou_Pre = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0 AND (batch =" & oLIB.Strings.ToSave(txtBatch.Text) & " OR mrpall = " & mrpAllSql & ")")
            Else
                cou_Pre = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0")
            End If
            Dim hID_currRec As Integer = 0
            ' With matches and a positive MRP, the batch-aware current-sales lookup supplies an
            ' hID, and that one row is loaded into obsItemTran.
            If cou_Pre > 0 And txtMrpAll.Value > 0 Then
                hID_currRec = oLookList1.lookList_CurrentSales_byBatch(_myCustomerID, tmpItemID, txtBatch.Text, txtMrpAll.Value, 100)
                obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE hID =" & hID_currRec.ToString, eConnString.BussinessOrData, -100)
            Else
                ' With matches but MRP exactly 0, the no-MRP lookup is used instead. Any other
                ' case, including no current matches, falls through to the previous-year search.
                If cou_Pre > 0 And txtMrpAll.Value = 0 Then
                    hID_currRec = oLookList1.lookList_CurrentSales_NoMRP(_myCustomerID, tmpItemID, 100)
                    obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE hID =" & hID_currRec.ToString, eConnString.BussinessOrData, -100)
                Else
                    ' The previous-year search runs only when a connection for that year is
                    ' configured; an empty connection string ends the search with no row.
                    If Len(oOPTION1.ConnPreviousYear.Trim) > 0 Then
                        ' In previous data, cou_Pre ignores the customer when a batch or MRP is
                        ' given, so it counts sales to anyone. cou_CurrAmt_in_Pre keeps the
                        ' customer filter. With neither batch nor MRP, both counts use the same
                        ' customer-filtered query.
                        If txtBatch.Text <> "" Or txtMrpAll.Value > 0 Then
                            cou_Pre = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND dr_side = 0 AND (batch =" & oLIB.Strings.ToSave(txtBatch.Text) & " OR mrpall = " & mrpAllSql & ")", oOPTION1.ConnPreviousYear)
                            cou_CurrAmt_in_Pre = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0 AND (batch =" & oLIB.Strings.ToSave(txtBatch.Text) & " OR mrpall = " & mrpAllSql & ")", oOPTION1.ConnPreviousYear)
                        Else
                            cou_Pre = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0", oOPTION1.ConnPreviousYear)
                            cou_CurrAmt_in_Pre = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0", oOPTION1.ConnPreviousYear)
                        End If

                        Dim comNo As String = ""
                        ' The company code is read through the default connection, not the
                        ' previous-year one, and is passed to the lookup as comNo.
                        comNo = oSQL.Run.GetValue("SELECT co_code1 FROM PreviousCompany")

                        ' Only a code of exactly three characters after trimming lets the search
                        ' continue. Any other length stops here, leaving obsItemTran empty.
                        If Len(comNo.Trim) = 3 Then
                            If cou_CurrAmt_in_Pre > 0 Then
                                ' This customer has matching sales in that year, so the
                                ' customer-specific lookup is used and the chosen row is read back
                                ' from the same previous-year connection.
                                hID_currRec = oLookList1.lookList_PreviousSales(_myCustomerID, tmpItemID, comNo, 100)
                                obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE hID =" & hID_currRec.ToString, oOPTION1.ConnPreviousYear, Nothing, -100)
                            Else
                                If cou_Pre > 0 Then
                                    Dim hID_preRec As Integer = 0
                                    hID_preRec = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0 AND (batch =" & oLIB.Strings.ToSave(txtBatch.Text) & " OR mrpall = " & mrpAllSql & ")", oOPTION1.ConnPreviousYear)
                                    ' No sales to this customer matched, but other customers' did.
                                    ' The any-customer lookup is given the batch and MRP to narrow
                                    ' its list.
                                    hID_currRec = oLookList1.lookList_PreviousSales_anyCustomer(tmpItemID, txtBatch.Text, txtMrpAll.Value, comNo, 100)
                                    obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE hID =" & hID_currRec.ToString, oOPTION1.ConnPreviousYear, Nothing, -100)
                                Else
                                    'Pre 2
                                    If Len(oOPTION1.ConnPreviousYear2.Trim) > 0 Then

                                        ' Year 2 repeats the year-1 pattern with ConnPreviousYear2
                                        ' and co_code2. It is reached only when year 1 had a valid
                                        ' code but no matching rows at all.
                                        If txtBatch.Text <> "" Or txtMrpAll.Value > 0 Then
                                            cou_Pre = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND dr_side = 0 AND (batch =" & oLIB.Strings.ToSave(txtBatch.Text) & " OR mrpall = " & mrpAllSql & ")", oOPTION1.ConnPreviousYear2)
                                            cou_CurrAmt_in_Pre = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0 AND (batch =" & oLIB.Strings.ToSave(txtBatch.Text) & " OR mrpall = " & mrpAllSql & ")", oOPTION1.ConnPreviousYear2)
                                        Else
                                            cou_Pre = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0", oOPTION1.ConnPreviousYear2)
                                            cou_CurrAmt_in_Pre = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0", oOPTION1.ConnPreviousYear2)
                                        End If


                                        ' co_code2 is read through the default connection, in the
                                        ' same way as co_code1.
                                        comNo = oSQL.Run.GetValue("SELECT co_code2 FROM PreviousCompany")

                                        If Len(comNo.Trim) = 3 Then
                                            If cou_CurrAmt_in_Pre > 0 Then
                                                hID_currRec = oLookList1.lookList_PreviousSales(_myCustomerID, tmpItemID, comNo, 100)
                                                obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE hID =" & hID_currRec.ToString, oOPTION1.ConnPreviousYear2, Nothing, -100)
                                            Else
                                                If cou_Pre > 0 Then
                                                    Dim hID_preRec As Integer = 0
                                                    hID_preRec = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0 AND (batch =" & oLIB.Strings.ToSave(txtBatch.Text) & " OR mrpall = " & mrpAllSql & ")", oOPTION1.ConnPreviousYear2)
                                                    hID_currRec = oLookList1.lookList_PreviousSales_anyCustomer(tmpItemID, txtBatch.Text, txtMrpAll.Value, comNo, 100)
                                                    obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE hID =" & hID_currRec.ToString, oOPTION1.ConnPreviousYear2, Nothing, -100)
                                                Else
                                                    'Pre 3
                                                    If Len(oOPTION1.ConnPreviousYear3.Trim) > 0 Then

                                                        ' Year 3 is the last stage. It uses
                                                        ' ConnPreviousYear3 and co_code3, with the same
                                                        ' counts and the same customer-first choice.
                                                        If txtBatch.Text <> "" Or txtMrpAll.Value > 0 Then
                                                            cou_Pre = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND dr_side = 0 AND (batch =" & oLIB.Strings.ToSave(txtBatch.Text) & " OR mrpall = " & mrpAllSql & ")", oOPTION1.ConnPreviousYear3)
                                                            cou_CurrAmt_in_Pre = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0 AND (batch =" & oLIB.Strings.ToSave(txtBatch.Text) & " OR mrpall = " & mrpAllSql & ")", oOPTION1.ConnPreviousYear3)
                                                        Else
                                                            cou_Pre = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0", oOPTION1.ConnPreviousYear3)
                                                            cou_CurrAmt_in_Pre = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0", oOPTION1.ConnPreviousYear3)
                                                        End If


                                                        comNo = oSQL.Run.GetValue("SELECT co_code3 FROM PreviousCompany")

                                                        If Len(comNo.Trim) = 3 Then
                                                            If cou_CurrAmt_in_Pre > 0 Then
                                                                hID_currRec = oLookList1.lookList_PreviousSales(_myCustomerID, tmpItemID, comNo, 100)
                                                                obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE hID =" & hID_currRec.ToString, oOPTION1.ConnPreviousYear3, Nothing, -100)
                                                            Else
                                                                If cou_Pre > 0 Then
                                                                    Dim hID_preRec As Integer = 0
                                                                    hID_preRec = oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0 AND (batch =" & oLIB.Strings.ToSave(txtBatch.Text) & " OR mrpall = " & mrpAllSql & ")", oOPTION1.ConnPreviousYear3)
                                                                    hID_currRec = oLookList1.lookList_PreviousSales_anyCustomer(tmpItemID, txtBatch.Text, txtMrpAll.Value, comNo, 100)
                                                                    obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE hID =" & hID_currRec.ToString, oOPTION1.ConnPreviousYear3, Nothing, -100)
                                                                Else
                                                                    ' Nothing matched in any year, so an always-false
                                                                    ' query gives obsItemTran an empty result from that
                                                                    ' connection.
                                                                    obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE 1=0", oOPTION1.ConnPreviousYear3, Nothing, -100)
                                                                End If
                                                            End If
                                                        End If
                                                    End If

                                                End If
                                            End If
                                        End If
                                    End If

                                End If
                            End If
                        End If
                    End If

                End If
            End If

            ' The loaded row fills batch, expiry, MRP, invoice number, journal date and sold
            ' quantity. Assigning database values to Text and Value relies on implicit conversion.
            If obsItemTran.Count > 0 Then
                txtBatch.Text = obsItemTran.Current("batch")
                dtExpDt.Value = obsItemTran.Current("expdt")
                txtMrpAll.Text = obsItemTran.Current("mrpall")
                txtInvoiceNo.Text = obsItemTran.Current("voucher_id")
                dtJournalDt.Value = obsItemTran.Current("journal_dt")
                txtQty.Text = obsItemTran.Current("totSaleQty")
                If Not dtJournalDt.IsEmpty Then
                    ' The string literal is converted to a Date for the comparison. Sales dated
                    ' before it select cboPreGST index 1, and later ones select index 0. An empty
                    ' journal date leaves the combo unchanged.
                    If dtJournalDt.Value < "2017-07-01" Then
                        cboPreGST.SelectedIndex = 1
                    Else
                        cboPreGST.SelectedIndex = 0
                    End If
                End If

                ' A missing expiry date is tagged as Expiry.
                If dtExpDt.IsEmpty Then
                    TagValue("Expiry")
                Else
                    Dim myExpiryFrom As Object
                    ' The warning threshold is the current journal's date plus ExpiryWarningDays.
                    ' For example, with a journal on day D and 30 warning days, an expiry at D+20
                    ' is tagged Expiry and one at D+45 is tagged Valid.
                    myExpiryFrom = oSQL.Run.GetValue("SELECT journal_dt FROM journal WHERE hID = " & _myJournalID)
                    myExpiryFrom = DateAdd(DateInterval.Day, oOPTION1.ExpiryWarningDays, CDate(myExpiryFrom))
                    If dtExpDt.Value < myExpiryFrom Then
                        TagValue("Expiry")
                    Else
                        TagValue("Valid")
                    End If
                End If

            End If
            ' found mirrors whether a row was loaded. A False result means the form fields were
            ' left as the user typed them.
            found = obsItemTran.Count > 0
            Return found

        Catch ex As Exception
            clsCommon.ShowError(ex)
            ' On error the function returns Nothing instead of a Boolean; a caller that converts
            ' it to Boolean sees False.
            Return Nothing
        End Try
    End Function
End Class
End Namespace
