' Adds ledger, cashbook, vendor and filter actions to the jute purchase form, plus a helper that
' writes header text and dates into journalDetails. The ledger and cashbook actions both key off
' the CrAccID of the current row in obs. Both do nothing when there is no row or the ID is zero or
' less. The ledger handler asks for a period and saves it as the user's period. It then sums
' AccountsLedger amounts before and through that period and passes them, with the account details,
' to a Crystal report preview. The filter button uses its own caption as its toggle state and
' rebinds RecNavigator1 after each change.
Imports HisabSys
Imports System.Math
Imports HisabSys.DataMaster
Imports HisabSys.oLIB.Interface
Imports HisabSys.oLIB.Strings
Imports HisabSys.oLIB.Dates
Imports HisabSys.oLIB.LocalString
Imports HisabSys.oOPTIONS
Imports HisabSys.ZENVAREX
Imports HisabSys.DataMaster.oSQL
Imports HisabSys.oLIB.Numbers
Imports HisabSys.oPARAM
Imports HisabSAP
Imports HisabGST.HisabError

Namespace HisabGST
Partial Public Class frmPurchaseJute
    Inherits HisabSys.oFormBase

#Region " Events "


    Private Sub btnLedger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLedger.Click

        If Not LocalUsrRole.PrintAcLedger Then
            MessageBox.Show("You are not authorised to print A/c Ledger")
            Exit Sub
        Else
            If Not LocalUsrRole.PrintAcLedger Then
                MessageBox.Show("You are not authorised to print ledger")
                Exit Sub

            Else

                ' With no current row, or a CrAccID of 0 or below, there is no account to report
                ' on, so the handler quits without a message.
                If obs.Count > 0 Then
                    If obs.Current("CrAccID") <= 0 Then Exit Sub
                Else
                    Exit Sub
                End If

                Try

                    Dim dt1 As Date = oOPTION1.MyFromDt
                    Dim dt2 As Date = oOPTION1.MyToDt

                    ' Lets the user adjust the period, starting from the saved range; dt1 and dt2
                    ' are passed in and read back, and the next call saves the chosen pair so
                    ' later runs start from it.
                    DialogTo.Periodx(dt1, dt2, 7, eSpanRestrict.NoRestrict, True, True)

                    oOPTION1.SetMyPeriod(dt1, dt2)

                    Dim TotReceipt As Decimal

                    ' TOTAL BALANCE BID

                    Dim objBal As Object
                    Dim BID As Decimal
                    ' Opening figures use journal_dt strictly before dt1, while the closing
                    ' figures below use journal_dt up to and including dt2; rows are matched on
                    ' DrAccID against the record's CrAccID.
                    objBal = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE DrAccID = " & obs.Current("CrAccID").ToString & " AND journal_dt < " & dt1.ToSaveSql)
                    ' SUM over no rows gives a database null whose text is empty, so BID stays 0;
                    ' for example, an account with no entries before dt1 reports an opening
                    ' balance of 0.
                    If Not objBal Is Nothing Then If Not objBal.ToString.Length = 0 Then BID = objBal


                    ' CASH BALANCE

                    Dim objBalCash As Object
                    Dim CashBID As Decimal
                    ' dr_side=1 picks the cash part of the opening figures and dr_side=0 below
                    ' picks the credit part; both sum dr_amt rather than amount.
                    objBalCash = oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & obs.Current("CrAccID").ToString & " AND dr_side=1 AND journal_dt < " & dt1.ToSaveSql)
                    If Not objBalCash Is Nothing Then If Not objBalCash.ToString.Length = 0 Then CashBID = objBalCash

                    ' CREDIT BALANCE

                    Dim objBalCredit As Object
                    Dim CreditBID As Decimal
                    objBalCredit = oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & obs.Current("CrAccID").ToString & " AND dr_side=0 AND journal_dt < " & dt1.ToSaveSql)
                    If Not objBalCredit Is Nothing Then If Not objBalCredit.ToString.Length = 0 Then CreditBID = objBalCredit


                    ' TOTAL BALANCE
                    Dim objBalT As Object
                    Dim BalT As Decimal
                    objBalT = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE DrAccID = " & obs.Current("CrAccID").ToString & " AND journal_dt <= " & dt2.ToSaveSql)
                    ' The closing total goes into TotReceipt, which is the value passed to the
                    ' report.
                    If Not objBalT Is Nothing Then If Not objBalT.ToString.Length = 0 Then TotReceipt = objBalT

                    ' CASH Balance Amount
                    Dim objBalCashT As Object
                    Dim CashBalT As Decimal
                    objBalCashT = oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & obs.Current("CrAccID").ToString & " AND dr_side=1 AND journal_dt <= " & dt2.ToSaveSql)
                    If Not objBalCashT Is Nothing Then If Not objBalCashT.ToString.Length = 0 Then CashBalT = objBalCashT

                    ' CREDIT Balance Amount
                    Dim objBalCrT As Object
                    Dim CrBalT As Decimal
                    objBalCrT = oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & obs.Current("CrAccID").ToString & " AND dr_side=0 AND journal_dt <= " & dt2.ToSaveSql)
                    If Not objBalCrT Is Nothing Then If Not objBalCrT.ToString.Length = 0 Then CrBalT = objBalCrT

                    Dim abc As New ArrayList

                    ' The account name and myCrAcID come from cboCrAc, whereas every sum above
                    ' uses the current record's CrAccID.
                    Dim myCrAcID As Integer = cboCrAc.SelectedValue


                    ' The report receives these eleven values in this order, so adding or
                    ' reordering items changes which value each position carries.
                    abc.Add(dt1)
                    abc.Add(dt2)
                    abc.Add(cboCrAc.Text)

                    ' The identifier is added exactly as returned, so a missing acclist row leaves
                    ' Nothing in that slot.
                    abc.Add(oSQL.Run.GetValue("SELECT identifier FROM acclist WHERE hID = " & obs.Current("CrAccID").ToString))
                    abc.Add(BID)
                    abc.Add(TotReceipt)
                    abc.Add(CashBalT)
                    abc.Add(CrBalT)
                    abc.Add(CashBID)
                    abc.Add(CreditBID)
                    abc.Add(myCrAcID)


                    Dim ca As New sCrystalAttribs

                    ca.SetDefault()
                    ca.WinTitle = "Accounts Books"
                    ca.DisplayGroupTree = False
                    ca.ShowGroupTreeButton = False

                    Reports.Preview("RepoAccountsLedgerSummaryByVoucherID.rpt", ca, "", abc, Nothing)

                    Me.Focus()

                Catch ex As Exception
                    clsCommon.ShowError(ex)
                End Try

            End If
        End If


    End Sub

    Private Sub btnCashbook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCashbook.Click

        If obs.Count > 0 Then
            If obs.Current("CrAccID") <= 0 Then Exit Sub
        Else
            Exit Sub
        End If


        Try
            ' The form is dimmed almost to transparency while the modal cashbook window is open,
            ' and restored to full opacity once that window closes.
            Me.Opacity = 0.1
            '-- CashBook

            Dim f As New CashbookPaymentNew
            ' The cashbook window receives the current record's credit account as its vendor.
            f.myVendorID = obs.Current("CrAccID")
            f.ShowDialog()
            f.Dispose()

            Me.Opacity = 1
            Me.Activate()

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try


    End Sub

    Private Sub CButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CButton1.Click
        Try
            ' Uses the same dim-and-restore pattern as the cashbook button, here opening the
            ' vendor form modally.
            Me.Opacity = 0.1
            Dim f As New frmVendor
            f.ShowDialog()
            f.Dispose()
            Me.Opacity = 1
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Updates the journalDetails row whose journalGUID matches. It writes the trimmed broker,
    ''' depot, MR, challan, ruka, lorry and waybill texts to T2 through T8, and the MR, challan and
    ''' ruka dates to D1 through D3.
    ''' </summary>
    Private Sub EditTojournalDetails(ByVal journalGUID As String)
        Dim usX As New sUpdateSQL

        Dim MyDate As Date
        Dim MyRukaDate As Date
        Dim MyChallanDate As Date

        ' An empty date picker is stored as DateNull instead of its displayed value; the challan
        ' and ruka pickers below are handled the same way.
        If dtMrDt.IsEmpty Then
            MyDate = DateNull
        Else
            MyDate = dtMrDt.Value
        End If

        If dtChallanDt.IsEmpty Then
            MyChallanDate = DateNull
        Else
            MyChallanDate = dtChallanDt.Value
        End If

        If dtRukaDt.IsEmpty Then
            MyRukaDate = DateNull
        Else
            MyRukaDate = dtRukaDt.Value
        End If

        With usX
            .TABLEc = "journalDetails"
            .SETc = oLIB.GetExpr("T2", txtBroker.Text.ToString.Trim, eDataType.Strings) & "," & _
                              oLIB.GetExpr("T3", txtExDepo.Text.ToString.Trim, eDataType.Strings) & "," & _
                              oLIB.GetExpr("T4", txtMRno.Text.ToString.Trim, eDataType.Strings) & "," & _
                              oLIB.GetExpr("T5", txtChallanNo.Text.Trim.ToString, eDataType.Strings) & "," & _
                              oLIB.GetExpr("T6", txtRukaNo.Text.Trim.ToString, eDataType.Strings) & "," & _
                              oLIB.GetExpr("T7", txtLorryNo.Text.Trim.ToString, eDataType.Strings) & "," & _
                              oLIB.GetExpr("T8", txtWayBillNo.Text.Trim.ToString, eDataType.Strings) & "," & _
                              oLIB.GetExpr("D1", MyDate, eDataType.DateSQL) & "," & _
                              oLIB.GetExpr("D2", MyChallanDate, eDataType.DateSQL) & "," & _
                              oLIB.GetExpr("D3", MyRukaDate, eDataType.DateSQL)

            .WHEREc = "journalGUID=" & ToSave(journalGUID)
        End With

        ' The update runs on the BussinessOrData connection.
        oSQL.Run.UpdateCommand(usX.GetSql, eConnString.BussinessOrData)
    End Sub


    Private Sub btnFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFilter.Click
        ' The button caption doubles as the filter state: "Filter" means no account filter is
        ' applied yet.
        If btnFilter.Text = "Filter" Then
            ' Without a selected account there is no ID to filter on, so the handler exits and the
            ' caption stays unchanged.
            If cboCrAc.SelectedValue Is Nothing Then Exit Sub

            btnFilter.Text = "Remove Filter"

            With RecNavigator1
                ' Adds the selected account to the base condition, which limits rows to purchase
                ' entries on dr_side 1.
                .TableParent.Filter = "dr_side=1 AND entryScreen='Purchase' AND EntryType='Purchase' AND CrAccID=" & cboCrAc.SelectedValue.ToString
                ' SetPARENT is called again after each filter change so that obs is rebound to the
                ' journal table keyed by hID.
                .SetPARENT(obs, "journal", "hID")
            End With

        Else
            btnFilter.Text = "Filter"
            With RecNavigator1
                ' Restores the base purchase condition without the account restriction.
                .TableParent.Filter = "dr_side=1 AND entryScreen='Purchase' AND EntryType='Purchase'"
                .SetPARENT(obs, "journal", "hID")
            End With
        End If
    End Sub
End Class
End Namespace
