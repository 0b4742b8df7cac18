' Manages the bound purchase record on this form: deleting it, printing its invoice, and opening
' its line-item editor. Moving to a record through RecNavigator1 reloads that record's journal
' details, item grid and item totals, all keyed by its journalGUID. Opening details runs a modal
' item editor, then re-reads the item totals, recomputes round-off and gross through RoundOff,
' saves through EditPurchase and returns the navigator to the same hID. RoundOff is also run
' whenever the add, less, round-off or TCS boxes are validated, so every path that changes those
' amounts rebuilds the gross figure the same way.
Imports HisabSys.oLIB.Strings
Imports HisabSys.oLIB

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.oLIB.Msg
Imports HisabSAP

Namespace HisabGST
Partial Public Class frmPurchaseMedicineWholesale
    Inherits HisabSys.oFormBase

#Region " Declaration "

#End Region

#Region " Paging "

    ''' <summary>
    ''' Saving during edit mode is handed to EditPurchase. Any exception is shown to the user and
    ''' not rethrown, and e.Cancel is never set here.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            EditPurchase()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub oAEM1_OnDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try

            Dim res As Boolean
            Dim strMessage As String = "Want to delete this transsaction"
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            ' Only an explicit Yes goes on to delete. Every other answer leaves the record
            ' untouched.
            res = (oLIB.Msg.Show(strMessage & "?", 2, eMsgBtns.YesNo, eMsgIcon.Question) = eYesNoANS.Yes)
            If res = True Then

                ' After the call, the status is read from lsParam(0) and the message from
                ' lsParam(2). The order of entries in this list therefore decides which values
                ' those indexes return.
                Dim lsParam As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
                Dim lp1 As SqlParameter = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
                Dim lp2 As SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, obs.Current("journalGUID").ToString, ParameterDirection.Input)

                lsParam.Add(lp1)
                lsParam.Add(lp2)

                ' The journal is deleted under the current user's id and the journalGUID of the
                ' record under the binding cursor.
                oSQL.Paramertic.RunStored("usp_DeleteJournal", eConnString.BussinessOrData, lsParam, -100)

                ' A False flag means the procedure did not delete, and its message is shown. On
                ' success nothing further happens in this handler: obs is not re-queried here.
                If CType(lsParam(0).SqlValue, SqlBoolean) = SqlBoolean.False Then
                    MessageBox.Show(lsParam.Item(2).Value.ToString)
                Else
                End If

            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

#End Region

#Region " Buttons "

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' The role check comes before any data check, so unauthorised users are refused even when
        ' there is no record.
        If Not LocalUsrRole.PrintPurchase Then
            MessageBox.Show("You are not authorised to print purchase")
            Exit Sub
        End If

        Dim BillValue As Decimal = 0
        ' Val returns 0 for empty or non-numeric text, so a blank gross box counts as a zero bill
        ' and blocks printing below.
        BillValue = CDec(Val(txtGrossPurchase.Value))
        If obs.Count > 0 Then
            ' A vendor id of zero or less is treated as no saved record.
            If obs.Current("CrAccID") <= 0 Then
                MessageBox.Show("No record")
                Exit Sub
            End If
            If BillValue <= 0 Then
                MessageBox.Show("Bill value zero")
                Exit Sub
            End If
        Else
            MessageBox.Show("No record")
            Exit Sub
        End If

        Try
            If obs.Count > 0 Then

                Dim aShow As New ArrayList
                If BillValue.ToString.Length > 0 Then

                    Dim dVat As New Decimal
                    dVat = CDec(txtVAT.Value)

                    Dim cBusinessType As String = ""
                    ' The vendor account's T4 value goes first into the report values. When the
                    ' lookup returns Nothing, "." is used in its place.
                    Dim obTemp As Object = oSQL.Run.GetValue("Select T4 from accDetails where accID = " & obs.Current("CrAccID").ToString, eConnString.BussinessOrData)
                    If Not obTemp Is Nothing Then
                        cBusinessType = CStr(obTemp)
                    Else
                        cBusinessType = "."
                    End If

                    Dim cCo_nm As String = ""
                    Dim cCo_add1 As String = ""
                    Dim cCo_add2 As String = ""
                    Dim cCo_DLno As String = ""
                    Dim cCo_TIN As String = ""

                    ' Each company header field is fetched with its own query against the company
                    ' table.
                    cCo_nm = oSQL.Run.GetValue("select co_nm from company", eConnString.BussinessOrData).ToString
                    cCo_add1 = oSQL.Run.GetValue("select add1 from company", eConnString.BussinessOrData).ToString
                    cCo_add2 = oSQL.Run.GetValue("select add2 from company", eConnString.BussinessOrData).ToString
                    cCo_DLno = oSQL.Run.GetValue("select dl_no from company", eConnString.BussinessOrData).ToString
                    cCo_TIN = oSQL.Run.GetValue("select tin from company", eConnString.BussinessOrData).ToString

                    ' Reports.Preview receives these values in this order: business type, name,
                    ' two address lines, DL number, TIN. Inserting or reordering entries shifts
                    ' what each position holds.
                    aShow.Add(cBusinessType)
                    aShow.Add(cCo_nm)
                    aShow.Add(cCo_add1)
                    aShow.Add(cCo_add2)
                    aShow.Add(cCo_DLno)
                    aShow.Add(cCo_TIN)

                    Dim ocrt As sCrystalAttribs
                    ocrt.SetDefault()
                    ocrt.WinTitle = "Purchase"
                    ocrt.DisplayGroupTree = False
                    ocrt.ShowGroupTreeButton = False

                    ' The record selection formula limits the report to item ledger rows whose
                    ' journalID equals the current record's hID.
                    Reports.Preview("RepoPurchaseInvoiceMedicine.rpt", ocrt, "{ItemLedgerForPurchaseBillPrint.journalID} = " & obs.Current("hID").ToString, aShow, Nothing)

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
#End Region

#Region " grid change "

    ''' <summary>
    ''' Opens the vendor form, pre-loaded with the selected account when there is one. It then
    ''' reloads the vendor list so new or edited accounts appear, and restores the previous
    ''' selection.
    ''' </summary>
    Private Sub lblVendor_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblVendor.DoubleClick

        ' The selection is captured before the dialog because replacing DataSource below resets
        ' the combo's selection.
        Dim combo1value As Integer = 0
        If cboCrAc.SelectedValue > 0 Then
            combo1value = cboCrAc.SelectedValue
        Else
            combo1value = 0
        End If

        Try
            ' The form is dimmed while the modal dialog is open and restored to full opacity
            ' afterwards.
            Me.Opacity = 0.1
            Dim objfrmVendor As New frmVendor
            If cboCrAc.SelectedValue > 0 Then
                objfrmVendor.myAccID = cboCrAc.SelectedValue
            End If
            objfrmVendor.ShowDialog()
            objfrmVendor.Dispose()
            objfrmVendor = Nothing
            ' Only ledger-level, active accounts are listed, sorted by name. When SundryListType
            ' is True, accounts with PrimaryLavelID 35 are also included, alongside 36 and 27.
            cboCrAc.DataSource = oSQL.openQuery(If(ModuleMain1.oOPTION1.SundryListType = True, "select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=36 OR PrimaryLavelID=27) ORDER BY nm", "select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=36 OR PrimaryLavelID=27) ORDER BY nm"), -100)
            'check if anything came in display 
            If combo1value = 0 Then
                cboCrAc.SelectedIndex = -1
            Else
                cboCrAc.SelectedValue = combo1value
            End If
            Me.Opacity = 1
            Me.Activate()
            Me.Refresh()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the line-item editor for the current purchase, then brings the header totals in line
    ''' with the edited items and saves.
    ''' </summary>
    Private Sub btnOpenDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenDetails.Click
        'ADDED FOR PERMISSION
        If LocalUsrRole.AddPurchase = False And LocalUsrRole.EditPurchase = False Then
            MessageBox.Show("You are not authorised to alter purchase")
            Exit Sub
        End If

        'added for date permission
        If LocalUsrRole.CurUserIDn > 1 Then

            lastCreateTime = CDate(oSQL.Run.GetValue("SELECT createTime FROM journal WHERE EntryType='Purchase' and journalGUID=" & ToSave(obs.Current("journalGUID").ToString), eConnString.BussinessOrData))

            Dim NumberOfDays As Integer = 0
            NumberOfDays = DateDiff(DateInterval.Day, lastCreateTime, Now)

            If NumberOfDays > 1 Then
                MessageBox.Show("You are not authorised to edit purchase more than one day")
                Exit Sub
            End If

        End If

        'end permission

        If obs.Count > 0 Then

            If obs.Current("CrAccID") <= 0 Then Exit Sub

        Else
            Exit Sub
        End If

        Try

            If obs.Count > 0 Then

                ' The hID is kept because EditPurchase may move the cursor, and the navigator is
                ' sent back to this id afterwards.
                lnJournal_hID = obs.Current("hID")

                Me.Opacity = 0.1
                ' Every branch opens the same editor with the same settings. A BusinessType not
                ' listed skips the dialog, but the totals refresh and save below still run.
                If (ModuleMain1.oOPTION1.BusinessType = 1 Or ModuleMain1.oOPTION1.BusinessType = 4 Or ModuleMain1.oOPTION1.BusinessType = 7 Or ModuleMain1.oOPTION1.BusinessType = 8 Or ModuleMain1.oOPTION1.BusinessType = 10 Or ModuleMain1.oOPTION1.BusinessType = 11) Then
                    Dim myForm As New frmPurTranWholesaleGST
                    myForm.Text = "Purchase Details :: " & cboCrAc.Text & " :: Bill No :: " & txtVouNum.Text
                    myForm.myHguid = obs.Current("journalGUID").ToString
                    myForm.myJournalID = obs.Current("hID")
                    myForm.myVendorID = obs.Current("CrAccID")
                    myForm.ShowDialog()
                    myForm.Dispose()

                    Me.Activate()

                ElseIf ModuleMain1.oOPTION1.BusinessType = 3 Then
                    Dim myForm As New frmPurTranWholesaleGST
                    myForm.Text = "Purchase Details :: " & cboCrAc.Text & " :: Bill No :: " & txtVouNum.Text
                    myForm.myHguid = obs.Current("journalGUID").ToString
                    myForm.myJournalID = obs.Current("hID")
                    myForm.myVendorID = obs.Current("CrAccID")
                    myForm.ShowDialog()
                    myForm.Dispose()

                    Me.Activate()
                ElseIf ModuleMain1.oOPTION1.BusinessType = 2 Or ModuleMain1.oOPTION1.BusinessType = 6 Then

                    Dim myForm As New frmPurTranWholesaleGST
                    myForm.Text = "Purchase Details :: " & cboCrAc.Text & " :: Bill No :: " & txtVouNum.Text
                    myForm.myHguid = obs.Current("journalGUID").ToString
                    myForm.myJournalID = obs.Current("hID")
                    myForm.myVendorID = obs.Current("CrAccID")
                    myForm.ShowDialog()
                    myForm.Dispose()

                    Me.Activate()
                ElseIf ModuleMain1.oOPTION1.BusinessType = 12 Then
                    Dim myForm As New frmPurTranWholesaleGST
                    myForm.Text = "Purchase Details :: " & cboCrAc.Text & " :: Bill No :: " & txtVouNum.Text
                    myForm.myHguid = obs.Current("journalGUID").ToString
                    myForm.myJournalID = obs.Current("hID")
                    myForm.myVendorID = obs.Current("CrAccID")
                    myForm.ShowDialog()
                    myForm.Dispose()

                    Me.Activate()
                End If

                Me.Opacity = 1

                ' Item totals are re-read from the grouped view after the items may have changed.
                obsTotal.DataSource = oSQL.openQuery("SELECT TotGross,TotTax,TotCess,TotAddlCess FROM ItemTranGroupByJournalGUID WHERE journalGUID = " & ToSave(obs.Current("journalGUID").ToString), -100)
                If obsTotal.Count > 0 Then
                    ' A DBNull sum becomes 0, so a column with no values still yields a number in
                    ' the box.
                    txtDrAmt.Text = IIf(IsDBNull(obsTotal.Current("TotGross")), 0, obsTotal.Current("TotGross"))
                    txtVAT.Text = IIf(IsDBNull(obsTotal.Current("TotTax")), 0, obsTotal.Current("TotTax"))
                    txtCess.Text = IIf(IsDBNull(obsTotal.Current("TotCess")), 0, obsTotal.Current("TotCess"))
                    txtAddlCess.Text = IIf(IsDBNull(obsTotal.Current("TotAddlCess")), 0, obsTotal.Current("TotAddlCess"))

                    RoundOff()

                Else


                    ' With no item rows, the taxes, round-off and TCS are zeroed. Gross is then
                    ' rebuilt directly, without RoundOff, from these zeros plus the existing add
                    ' and less amounts.
                    txtDrAmt.Text = 0
                    txtVAT.Text = 0
                    txtCess.Text = 0
                    txtRoundOffAmt.Text = 0.0
                    txttcs.Text = 0.0

                    txtGrossPurchase.Text = txtDrAmt.Value + txtVAT.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value + txttcs.Value

                End If

                ' An edit failure shows a short instruction instead of the error details, and the
                ' code still continues to reposition the navigator.
                Try
                    EditPurchase()
                Catch ex As Exception
                    MessageBox.Show("Problem in EDIT. Please Open details and close again.")
                End Try

                With RecNavigator1
                    .GotoID(lnJournal_hID)
                End With

                ZENVAREX.Memory.Clear()

            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' When pur_round is on, the round-off is the gap between the nearest whole amount and the sum
    ''' of all other components. The existing round-off is left out of that sum, so repeated calls
    ''' give the same result. Decimal Math.Round rounds halves to even: 1234.40 gives a round-off of
    ''' -0.40 and a gross of 1234, 1234.50 gives 1234, and 1235.50 gives 1236. When pur_round is
    ''' off, whatever round-off is in the box is simply added in.
    ''' </summary>
    Private Sub RoundOff()

        If ModuleMain1.oOPTION1.pur_round = True Then
            Dim dAmount As Decimal = 0
            Dim dRoundAmount As Decimal = 0

            ' The less amount is kept negative, so adding it here subtracts it.
            dAmount = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value + txttcs.Value + txtAddlCess.Value
            dRoundAmount = Math.Round(dAmount)

            txtRoundOffAmt.Text = dRoundAmount - dAmount
            txtGrossPurchase.Text = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value + txttcs.Value + txtAddlCess.Value
        Else
            txtGrossPurchase.Text = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value + txttcs.Value + txtAddlCess.Value
        End If

    End Sub


    ''' <summary>
    ''' After each move, the journal details, item grid and totals are reloaded for the current
    ''' journalGUID.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then
                obs1.DataSource = oSQL.openQuery("SELECT journalGUID,AddDescription,AddAmt,LessDescription,LessAmt,RoundOffAmt,GrossAmt,T2,T3,D2,N2,ID2,TCSamount FROM journalDetails WHERE journalGUID = " & ToSave(obs.Current("journalGUID").ToString), -100)
                ' Items are ordered by hid, so they appear in the order they were stored.
                DataGridView1.DataSource = oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',qty AS qty,freeqty AS free,totqty AS 'Tot Qty',UnitSymbol,mrpall AS MRP,billRate AS 'Rate',taxPercent AS 'Tax%',idiscPercent,TradeDiscPercent,netAmt AS 'Net Amount' from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & ToSave(obs.Current("journalGUID").ToString) & " order by hid", eConnString.BussinessOrData, -100)
                obsTotal.DataSource = oSQL.openQuery("SELECT TotGross,TotTax,TotCess,TotAddlCess FROM ItemTranGroupByJournalGUID WHERE journalGUID = " & ToSave(obs.Current("journalGUID").ToString), -100)
            Else
                ' With no records, the queries use WHERE 1 = 0. This binds empty results that
                ' still carry the column layout, so bound controls and grid columns keep their
                ' structure.
                obs1.DataSource = oSQL.openQuery("SELECT journalGUID,AddDescription,AddAmt,LessDescription,LessAmt,RoundOffAmt,GrossAmt,T2,T3,D2,N2,ID2,TCSamount FROM journalDetails WHERE 1 = 0", -100)
                DataGridView1.DataSource = oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',qty AS qty,freeqty AS free,totqty AS 'Tot Qty',UnitSymbol,mrpall AS MRP,billRate AS 'Rate',taxPercent AS 'Tax%',idiscPercent,TradeDiscPercent,netAmt AS 'Net Amount' from ItemLedgerForSalePurchaseGrid WHERE 1 = 0", eConnString.BussinessOrData, -100)
                obsTotal.DataSource = oSQL.openQuery("SELECT TotGross,TotTax,TotCess,TotAddlCess FROM ItemTranGroupByJournalGUID WHERE 1 = 0 ", -100)
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' One handler serves all four amount boxes. A positive less amount is flipped to negative
    ''' before totals are rebuilt: typing 50 stores -50, so with an item amount of 1000 the sum
    ''' becomes 950 before rounding. When pur_round is on, a round-off typed by hand is overwritten
    ''' by RoundOff.
    ''' </summary>
    Private Sub txtAddAmt_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRoundOffAmt.Validated, txtLessAmt.Validated, txtAddAmt.Validated, txttcs.Validated
        Try
            If txtLessAmt.Value > 0 Then
                txtLessAmt.Text = -1 * txtLessAmt.Value
            End If
            RoundOff()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try


    End Sub

#End Region

End Class
End Namespace
