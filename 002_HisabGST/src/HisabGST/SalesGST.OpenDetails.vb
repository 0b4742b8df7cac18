' Opens the item-detail editor for the sale selected in the sales list, then reloads and saves
' that sale's totals. Before anything opens, it checks the user's add and edit rights and an
' optional limit on the sale's age. For customers whose primary level is not 27, it also checks
' the overdue-bill and credit-limit locks. It then dims this form and shows one modal detail form,
' chosen by barcode billing or by oOPTION1.BusinessType. Afterwards it reloads the totals by
' journal GUID, runs EditSales, reselects the sale in RecNavigator1 and may print the bill.
Imports HisabSys
Imports HisabSys.eConnString
Imports HisabSys.DataMaster
Imports HisabGST.HisabError

Namespace HisabGST
Partial Public Class SalesGST
    Inherits HisabSys.oFormBase



    Private Sub btnOpenDetails_Click(sender As Object, e As EventArgs) Handles btnOpenDetails.Click

        ' Either right is enough; the user is refused only when both AddSales and EditSales are
        ' false.
        If LocalUsrRole.AddSales = False And LocalUsrRole.EditSales = False Then
            MessageBox.Show("You are not authorised to alter sales")
            Exit Sub
        End If

        ' With an empty list there is no current row, and every later step reads obs.Current.
        If obs.Count = 0 Then Exit Sub
        ' The creation time of the selected Sales journal row is the base for the age check below.
        lastCreateTime = oSQL.Run.GetValue("SELECT createTime FROM journal WHERE EntryType='Sales' and journalGUID=" + oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), eConnString.BussinessOrData)
        Dim dayDiff As Integer = 0
        Dim miniDiff As Integer = 0
        ' DateDiff by DateInterval.Day counts calendar-day boundaries crossed, not 24-hour spans,
        ' so 23:50 one evening to 00:10 the next morning gives 1.
        dayDiff = DateDiff(DateInterval.Day, lastCreateTime, Now)
        miniDiff = DateDiff(DateInterval.Minute, lastCreateTime, Now)
        If LocalUsrRole.EditSalesDtBound = True Then
            lastCreateTime = oSQL.Run.GetValue("SELECT createTime FROM journal WHERE EntryType='Sales' and journalGUID=" + oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), eConnString.BussinessOrData)
            dayDiff = DateDiff(DateInterval.Day, lastCreateTime, Now)
            miniDiff = DateDiff(DateInterval.Minute, lastCreateTime, Now)
            ' The check is strictly greater than 1, so a sale created yesterday (dayDiff 1) still
            ' opens; two or more boundaries back is refused for users bound by EditSalesDtBound.
            If LocalUsrRole.EditSalesDtBound = True And dayDiff > 1 Then
                MessageBox.Show("You are not authorised to edit sales more than one day ago")
                Exit Sub
            End If
        End If
        If obs.Count > 0 Then
            ' A CrAccID of zero or below means the sale has no customer account, so neither the
            ' lock queries nor the detail form get run.
            If obs.Current("CrAccID") <= 0 Then Exit Sub
        Else
            Exit Sub
        End If

        Try
            'Check bill lock
            Dim pLID As Integer = 0
            ' The customer's primary level decides whether the two bill locks apply; level 27
            ' skips both.
            pLID = oSQL.Run.GetValue("SELECT PrimaryLavelID FROM acclist WHERE hID = " + obs.Current("CrAccID").ToString)

            If pLID <> 27 Then

                ' A positive N1 turns on the overdue-bill lock. Int(Val(...)) maps "3.7" to 3 and
                ' non-numeric text to 0, which leaves the lock off.
                Dim nINT1 = oSQL.Run.GetValue("SELECT N1 FROM accDetails WHERE AccID = " + obs.Current("CrAccID").ToString)
                If nINT1 IsNot Nothing Then
                    If Int(Val(nINT1.ToString)) > 0 Then
                        ' This counts the customer's BillWiseDue rows whose DueDate is before the
                        ' sale's journal date. For example, one bill due three days before the
                        ' sale date gives CNT 1, which blocks opening.
                        Dim CNT As Integer = oSQL.Run.GetCount("BillWiseDue", "DueDate", eConnString.BussinessOrData,
                                                                "DrAccID = " + obs.Current("CrAccID").ToString + " AND DueDate < " + oLIB.Dates.ToSaveSql(CDate(obs.Current("journal_dt").ToLongDateString)))
                        If CNT > 0 Then
                            MessageBox.Show("Overdue Days Exceed ")
                            Exit Sub
                        End If

                    End If

                End If

                ' A positive N2 turns on the credit-limit lock. Here Int is applied to the text
                ' directly, not through Val as with N1.
                Dim nINT2 = oSQL.Run.GetValue("SELECT N2 FROM accDetails WHERE AccID = " + obs.Current("CrAccID").ToString)
                If nINT2 IsNot Nothing Then
                    If Int(nINT2.ToString) > 0 Then
                        ' A balance of 12000 against a limit of 10000 gives 2000 and blocks
                        ' opening; exactly at the limit gives 0 and passes.
                        Dim balance = oSQL.Run.GetValue("SELECT NetBalance-CreditLimit AS balance FROM AccBal WHERE accID=" + obs.Current("CrAccID").ToString)
                        If balance > 0 Then
                            MessageBox.Show("Overdue Amount Exceed ")
                            Exit Sub
                        End If
                    End If
                End If

            End If

            RecNavigator1.Refresh()
            Try
                ' The sale's id, voucher number and GUID are kept in form fields so that GotoID
                ' can find the same sale again after the dialog and the save.
                lnJournal_hID = obs.Current("hID")
                lnVoucherNo = obs.Current("voucher_no")
                strhGUID = obs.Current("journalGUID").ToString
            Catch ex As Exception
                MessageBox.Show("hID = " & obs.Current("hID").ToString & " Voucher No : " & obs.Current("voucher_no").ToString)
            End Try
            If obs.Count > 0 Then
                ' The form stays nearly invisible while a modal dialog is open. Opacity is set
                ' back to 1 after the inner Try, so it is restored even when the dialog throws.
                Me.Opacity = 0.1

                Try

                    ' Barcode billing takes precedence over BusinessType. Every branch passes the
                    ' same four values: journal GUID, hID as text, customer id and journal date.
                    ' Using disposes the form when it closes. The dialog result is not acted on,
                    ' so the totals below are reloaded however the dialog was closed.
                    If oOPTION1.UseBarcodeBilling Then

                        Using newFrm As New GaldatecBarcode()

                            newFrm.Text = "Sale Details :: " + txtName.Text + " :: Bill No :: " + txtVouNum.Text
                            newFrm.myHguid = obs.Current("journalGUID").ToString
                            newFrm.myJournalID = obs.Current("hID").ToString
                            newFrm.myCustomerID = obs.Current("CrAccID")
                            newFrm.myJournal_Dt = obs.Current("journal_dt")

                            If newFrm.ShowDialog() = Windows.Forms.DialogResult.OK Then

                            End If
                        End Using

                    ElseIf oOPTION1.BusinessType = 1 Then 'General

                        ' The General type and type 11 open the same form class.
                        Using newFrm As New GaldatecGST()

                            newFrm.Text = "Sale Details :: " + txtName.Text + " :: Bill No :: " + txtVouNum.Text
                            newFrm.myHguid = obs.Current("journalGUID").ToString
                            newFrm.myJournalID = obs.Current("hID").ToString
                            newFrm.myCustomerID = obs.Current("CrAccID")
                            newFrm.myJournal_Dt = obs.Current("journal_dt")

                            If newFrm.ShowDialog() = Windows.Forms.DialogResult.OK Then

                            End If
                        End Using

                    ElseIf oOPTION1.BusinessType = 2 Or oOPTION1.BusinessType = 6 Then 'Whole Sale

                    ElseIf oOPTION1.BusinessType = 7 Then 'Cash Tax Degress Wholesale

                        Using newFrm As New GaldatecPositiveDiscount()

                            newFrm.Text = "Sale Details :: " + txtName.Text + " :: Bill No :: " + txtVouNum.Text
                            newFrm.myHguid = obs.Current("journalGUID").ToString
                            newFrm.myJournalID = obs.Current("hID").ToString
                            newFrm.myCustomerID = obs.Current("CrAccID")
                            newFrm.myJournal_Dt = obs.Current("journal_dt")

                            If newFrm.ShowDialog() = Windows.Forms.DialogResult.OK Then

                            End If
                        End Using

                    ElseIf oOPTION1.BusinessType = 3 Or oOPTION1.BusinessType = 4 Or oOPTION1.BusinessType = 10 Then 'Craft

                        Using newFrm As New GaldatecGeneralWholeSaleGST()

                            newFrm.Text = "Sale Details :: " + txtName.Text + " :: Bill No :: " + txtVouNum.Text
                            newFrm.myHguid = obs.Current("journalGUID").ToString
                            newFrm.myJournalID = obs.Current("hID").ToString
                            newFrm.myCustomerID = obs.Current("CrAccID")
                            newFrm.myJournal_Dt = obs.Current("journal_dt")

                            If newFrm.ShowDialog() = Windows.Forms.DialogResult.OK Then

                            End If
                        End Using

                    ElseIf oOPTION1.BusinessType = 8 Then 'Hospital

                        Using newFrm As New GaldatecUnsignedDiscount()

                            newFrm.Text = "Sale Details :: " + txtName.Text + " :: Bill No :: " + txtVouNum.Text
                            newFrm.myHguid = obs.Current("journalGUID").ToString
                            newFrm.myJournalID = obs.Current("hID").ToString
                            newFrm.myCustomerID = obs.Current("CrAccID")
                            newFrm.myJournal_Dt = obs.Current("journal_dt")

                            If newFrm.ShowDialog() = Windows.Forms.DialogResult.OK Then

                            End If
                        End Using

                    ElseIf oOPTION1.BusinessType = 9 Then 'Pharmacy

                        Using newFrm As New GaldatecGeneralTradingGST()

                            newFrm.Text = "Sale Details :: " + txtName.Text + " :: Bill No :: " + txtVouNum.Text
                            newFrm.myHguid = obs.Current("journalGUID").ToString
                            newFrm.myJournalID = obs.Current("hID").ToString
                            newFrm.myCustomerID = obs.Current("CrAccID")
                            newFrm.myJournal_Dt = obs.Current("journal_dt")

                            If newFrm.ShowDialog() = Windows.Forms.DialogResult.OK Then

                            End If
                        End Using
                    ElseIf oOPTION1.BusinessType = 11 Then 'jeweller

                        Using newFrm As New GaldatecGST()

                            newFrm.Text = "Sale Details :: " + txtName.Text + " :: Bill No :: " + txtVouNum.Text
                            newFrm.myHguid = obs.Current("journalGUID").ToString
                            newFrm.myJournalID = obs.Current("hID").ToString
                            newFrm.myCustomerID = obs.Current("CrAccID")
                            newFrm.myJournal_Dt = obs.Current("journal_dt")

                            If newFrm.ShowDialog() = Windows.Forms.DialogResult.OK Then

                            End If
                        End Using
                    ElseIf oOPTION1.BusinessType = 12 Then

                        Using newFrm As New GaldatecAgent()

                            newFrm.Text = "Sale Details :: " + txtName.Text + " :: Bill No :: " + txtVouNum.Text
                            newFrm.myHguid = obs.Current("journalGUID").ToString
                            newFrm.myJournalID = obs.Current("hID").ToString
                            newFrm.myCustomerID = obs.Current("CrAccID")
                            newFrm.myJournal_Dt = obs.Current("journal_dt")

                            If newFrm.ShowDialog() = Windows.Forms.DialogResult.OK Then

                            End If
                        End Using


                    End If
                Catch ex As Exception
                    MessageBox.Show("Error in closing sub form")
                End Try

                Me.Opacity = 1


                ' Totals are re-read by the same GUID the dialog received, so they reflect any
                ' item changes made in it.
                obsTotal.DataSource = oSQL.openQuery("SELECT TotGross,TotTax,TotCess,TotAddlCess FROM ItemTranGroupByJournalGUID WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), -100)

                If obsTotal.Count > 0 Then

                    ' A DBNull column becomes 0, so the text boxes always get a number.
                    txtDrAmt.Text = IIf(IsDBNull(obsTotal.Current("TotGross")) = True, 0, obsTotal.Current("TotGross"))
                    txtVAT.Text = IIf(IsDBNull(obsTotal.Current("TotTax")) = True, 0, obsTotal.Current("TotTax"))
                    txtCess.Text = IIf(IsDBNull(obsTotal.Current("TotCess")) = True, 0, obsTotal.Current("TotCess"))
                    txtAddlCess.Text = IIf(IsDBNull(obsTotal.Current("TotAddlCess")) = True, 0, obsTotal.Current("TotAddlCess"))
                    ' RoundOff is called only when total rows exist. The else branch sets the
                    ' round-off to 0 and builds txtGrossSales itself.
                    RoundOff()

                Else
                    txtDrAmt.Text = 0
                    txtVAT.Text = 0
                    txtCess.Text = 0
                    txtRoundOffAmt.Text = 0
                    txttcs.Text = 0
                    ' With no item rows, the sum reduces to the added, less and adjustment
                    ' amounts, since gross, tax, round-off and tcs were just set to 0.
                    txtGrossSales.Text = txtDrAmt.Value + txtVAT.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value + txtAdjAmt.Value + txttcs.Value
                End If

                ' The adjustment description and amount come from obs1's current row and are in
                ' place before EditSales runs.
                txtAdjustment.Text = obs1.Current("AdjDescription")
                txtAdjAmt.Text = obs1.Current("AdjAmt")

                Try
                    ' A failure here only shows a message; the navigator is still repositioned and
                    ' printing can still run.
                    EditSales()
                Catch ex As Exception
                    MessageBox.Show("Problem in EDIT. Please Open details and close again.")
                End Try

                With RecNavigator1
                    ' This selects the sale captured before the dialog again, using lnJournal_hID.
                    .GotoID(lnJournal_hID)
                End With


                Try
                    ' Printing goes through btnPrint's own click handler, and only when the gross
                    ' amount is above 0 and PrintBillOnSale is set.
                    If txtDrAmt.Value > 0 Then
                        If oOPTION1.PrintBillOnSale Then
                            btnPrint.PerformClick()
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error in bill printing")
                End Try

                Me.Focus()

            End If

            ' This is reached on the detail path and when obs is empty at the second count check;
            ' the early Exit Sub returns skip it.
            ZENVAREX.Memory.Clear()
        Catch ex As Exception
            ' Errors from the lock queries or the total reload land here. Dialog, save and print
            ' errors are caught first by their own inner Try blocks, each with its own message.
            clsCommon.ShowError(ex)
        End Try

    End Sub


End Class
End Namespace
