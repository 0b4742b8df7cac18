' A form that lists ledger accounts in a grid, lets the user filter them by name fragments, and
' prints a ledger report for the selected account over a chosen period. On load and after each
' search, the account query result is wrapped in the shared binding source obs. Its current row
' supplies the account ID and name that the print handler reads. The print handler first asks for
' a period, computes opening and closing totals with separate SUM queries, then picks one of four
' report files from the three check boxes. A separate button rebuilds the bill-due table for
' accounts under two primary levels and then closes the form.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.ZENVAREX
Imports HisabSys.oLIB
Imports HisabSAP
Imports HisabGST.HisabError

Namespace HisabGST
Public Class PrintLedger
    ''' <summary>
    ''' Shared by the load, search and print handlers; its Current row is the account that gets
    ''' printed, so printing depends on it being bound first.
    ''' </summary>
    Dim obs As New BindingSource
    ''' <summary>
    ''' Used only by CalculateBillDueByAccounts to rebuild per-account bill dues.
    ''' </summary>
    Dim oACC1 As New oAccounts

    ''' <summary>
    ''' Opens the grid's print preview only when the grid reports printing is available; any failure
    ''' goes to the common error display instead of propagating.
    ''' </summary>
    Sub ShowGridPreview(ByVal grid As DevExpress.XtraGrid.GridControl)
        Try
            If grid.IsPrintingAvailable = False Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If
            grid.ShowPrintPreview()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same availability check as ShowGridPreview, but sends the grid straight to the printer.
    ''' </summary>
    Sub PrintGrid(ByVal grid As DevExpress.XtraGrid.GridControl)
        Try
            If grid.IsPrintingAvailable = False Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If
            grid.Print()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Binds the full account list sorted by name and sets defaults: Esc closes the form and the
    ''' summary report is the preselected choice.
    ''' </summary>
    Private Sub PrintLedger_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            obs.DataSource = oSQL.openQuery("SELECT nm,hID,identifier,UnderGroup,NetBalance FROM AccLedgerList ORDER BY nm", eConnString.BussinessOrData, -100)
            GridControl1.DataSource = obs
            Me.CancelButton = btnExit
            oAEM1.CancelByEsc = True
            ' These three states select the voucher summary branch of the print handler by
            ' default.
            chkSummary.Checked = True
            chkDailySummary.Checked = False
            chkDailyTotal.Checked = False
            GridControl1.Focus()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Handles both the Print button and a grid double-click, and Enter reaches it through the
    ''' key-press handler. Flow: confirm a period, compute six totals for the current account, then
    ''' preview one report chosen by the check boxes.
    ''' </summary>
    Private Sub GridControl1_DoubleClick(sender As Object, e As EventArgs) Handles btnPrint.Click, GridControl1.DoubleClick
        Try
            Dim pFromDt As Date = oOPTION1.MyFromDt
            Dim pToDt As Date = oOPTION1.MyToDt
            DialogTo.Periodx(pFromDt, pToDt, ePeriodSpan.Dt1ToDt2, eSpanRestrict.NoRestrict, True, True)
            ' The dates in pFromDt and pToDt after the period dialog are stored back, so the
            ' chosen range is offered again on the next print.
            oOPTION1.SetMyPeriod(pFromDt, pToDt)

            ' SUM over no rows returns a database null whose ToString is empty, so the length
            ' check keeps the default 0 instead of letting CDec fail. Every SUM block below
            ' follows this pattern.
            Dim opening As Decimal = 0.0
            Dim oDrAmt As Object
            oDrAmt = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE DrAccID = " & obs.Current("hID").ToString & " AND journal_dt < " & Dates.ToSaveSql(pFromDt))
            If oDrAmt IsNot Nothing Then
                If oDrAmt.ToString.Length > 0 Then
                    opening = CDec(oDrAmt)
                End If
            End If

            ' Opening split by side: dr_side=1 rows here, dr_side=0 rows in the next block, both
            ' summing dr_amt rather than amount.
            Dim opening_dr As Decimal = 0.0
            Dim oDrAmt_dr As Object
            oDrAmt_dr = oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & obs.Current("hID").ToString & " AND dr_side=1 AND journal_dt < " & Dates.ToSaveSql(pFromDt))
            If oDrAmt_dr IsNot Nothing Then
                If oDrAmt_dr.ToString.Length > 0 Then
                    opening_dr = CDec(oDrAmt_dr)
                End If
            End If

            Dim opening_CR As Decimal = 0.0
            Dim oDrAmt_CR As Object
            oDrAmt_CR = oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & obs.Current("hID").ToString & " AND dr_side=0 AND journal_dt < " & Dates.ToSaveSql(pFromDt))
            If oDrAmt_CR IsNot Nothing Then
                If oDrAmt_CR.ToString.Length > 0 Then
                    opening_CR = CDec(oDrAmt_CR)
                End If
            End If

            ' Closing uses <= the end date while opening uses < the start date. For a period from
            ' the 1st to the 31st, opening covers entries before the 1st and closing covers
            ' everything up to and including the 31st.
            Dim Closing As Decimal = 0.0
            Dim CDrAmt As Object
            CDrAmt = oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE DrAccID = " & obs.Current("hID").ToString & " AND journal_dt <= " & Dates.ToSaveSql(pToDt))
            If CDrAmt IsNot Nothing Then
                If CDrAmt.ToString.Length > 0 Then
                    Closing = CDec(CDrAmt)
                End If
            End If

            Dim Closing_dr As Decimal = 0.0
            Dim CDrAmt_dr As Object
            CDrAmt_dr = oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & obs.Current("hID").ToString & " AND dr_side=1 AND journal_dt <= " & Dates.ToSaveSql(pToDt))
            If CDrAmt_dr IsNot Nothing Then
                If CDrAmt_dr.ToString.Length > 0 Then
                    Closing_dr = CDec(CDrAmt_dr)
                End If
            End If

            Dim Closing_CR As Decimal = 0.0
            Dim CDrAmt_CR As Object
            CDrAmt_CR = oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & obs.Current("hID").ToString & " AND dr_side=0 AND journal_dt <= " & Dates.ToSaveSql(pToDt))
            If CDrAmt_CR IsNot Nothing Then
                If CDrAmt_CR.ToString.Length > 0 Then
                    Closing_CR = CDec(CDrAmt_CR)
                End If
            End If


            ' The account's identifier is fetched once and passed to every report variant.
            Dim oAccAddress As Object
            oAccAddress = oSQL.Run.GetValue("SELECT identifier FROM acclist WHERE hID = " & obs.Current("hID").ToString)
            ' oList is used only by the plain ledger report in the final Else. Its order (dates,
            ' opening, closing, closing by side, identifier, opening by side) differs from oPList
            ' below.
            Dim oList As New ArrayList
            oList.Add(pFromDt)
            oList.Add(pToDt)
            oList.Add(opening)
            oList.Add(Closing)
            oList.Add(Closing_dr)
            oList.Add(Closing_CR)
            oList.Add(oAccAddress)
            oList.Add(opening_dr)
            oList.Add(opening_CR)
            Dim aCrystal As sCrystalAttribs
            aCrystal.SetDefault()
            aCrystal.WinTitle = "Accounts Books"
            aCrystal.DisplayGroupTree = False
            aCrystal.ShowGroupTreeButton = False

            ' If chkSummary is checked, one of the first two branches is always taken, chosen by
            ' chkDailySummary. chkDailyTotal is reached only when chkSummary is unchecked. With
            ' neither summary nor daily total checked, the full ledger report is used.
            If chkSummary.Checked = True And chkDailySummary.Checked = False Then

                Dim oPList As New ArrayList
                ' The current row's hID and nm are read here; the account ID goes last in the
                ' parameter list.
                Dim CAID1 As Integer = obs.Current("hID")
                Dim CAnm As String = ""
                CAnm = obs.Current("nm")
                oPList.Add(pFromDt)
                oPList.Add(pToDt)
                oPList.Add(CAnm)
                oPList.Add(oAccAddress)
                oPList.Add(opening)
                oPList.Add(Closing)
                oPList.Add(Closing_dr)
                oPList.Add(Closing_CR)
                oPList.Add(opening_dr)
                oPList.Add(opening_CR)
                oPList.Add(CAID1)

                ' The selection formula is empty, so this report gets the account only through
                ' oPList.
                Reports.Preview("RepoAccountsLedgerSummaryByVoucherID.rpt", aCrystal, "", oPList, Nothing)
                Me.Focus()


            ElseIf (chkDailySummary.Checked = True And chkSummary.Checked = True) Then

                Dim oPList As New ArrayList
                Dim CAID1 As Integer = obs.Current("hID")
                Dim CAnm As String = ""
                CAnm = obs.Current("nm")
                oPList.Add(pFromDt)
                oPList.Add(pToDt)
                oPList.Add(CAnm)
                oPList.Add(oAccAddress)
                oPList.Add(opening)
                oPList.Add(Closing)
                oPList.Add(Closing_dr)
                oPList.Add(Closing_CR)
                oPList.Add(opening_dr)
                oPList.Add(opening_CR)
                oPList.Add(CAID1)

                Reports.Preview("RepoAccountsLedgerDailySummaryByVoucherID.rpt", aCrystal, "", oPList, Nothing)
                Me.Focus()

            ElseIf chkDailyTotal.Checked = True Then

                Dim oPList As New ArrayList
                Dim CAID1 As Integer = obs.Current("hID")
                Dim CAnm As String = ""
                CAnm = obs.Current("nm")
                oPList.Add(pFromDt)
                oPList.Add(pToDt)
                oPList.Add(CAnm)
                oPList.Add(oAccAddress)
                oPList.Add(opening)
                oPList.Add(Closing)
                oPList.Add(Closing_dr)
                oPList.Add(Closing_CR)
                oPList.Add(opening_dr)
                oPList.Add(opening_CR)
                oPList.Add(CAID1)

                Reports.Preview("RepoAccountsLedgerDaily.rpt", aCrystal, "", oPList, Nothing)
                Me.Focus()

            Else
                ' This report alone is filtered by a selection formula on account ID and an
                ' inclusive date range. The formula uses the same ToSaveSql date text as the SQL
                ' queries above.
                Reports.Preview("RepoAccountsLedger.rpt", aCrystal, "{AccountsLedger.DrAccID} = " & obs.Current("hID").ToString & " AND {AccountsLedger.journal_dt} >= DateTime(" & Dates.ToSaveSql(pFromDt) & ") AND {AccountsLedger.journal_dt} <= DateTime(" & Dates.ToSaveSql(pToDt) & ")", oList, Nothing)
                Me.Focus()
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub


    Private Sub GridControl1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles GridControl1.KeyPress
        Try
            ' Enter on the grid reuses the print handler through the button.
            If e.KeyChar = ControlChars.Cr Then
                btnPrint.PerformClick()
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The form is disabled and a wait window is shown while bill dues are rebuilt. Both are undone
    ''' on success and in the Catch, so a failure does not leave the form disabled. The form closes
    ''' only on success.
    ''' </summary>
    Private Sub btnBillDue_Click(sender As Object, e As EventArgs) Handles btnBillDue.Click
        Try
            Enabled = False
            WaitWind.Start()
            CalculateBillDueByAccounts()
            WaitWind.Stop(Nothing)
            Enabled = True
            MessageBox.Show("Completed Successfully")
            Close()
        Catch ex As Exception
            WaitWind.Stop(Nothing)
            Enabled = True
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub CalculateBillDueByAccounts()
        Try
            ' All BillDueStatus rows are deleted first, so the table is rebuilt from scratch for
            ' the listed accounts.
            oSQL.Run.DeleteCommand("BillDueStatus", "1=1", eConnString.BussinessOrData)
            Dim oExeTbl As New DataTable
            Dim AccIDBD As Integer = 0
            ' Only accounts whose PrimaryLavelID is 35 or 36 are recalculated, one MakeBillWiseDue
            ' call each.
            oExeTbl = oSQL.openQuery("SELECT accID FROM AccBal WHERE PrimaryLavelID=35 OR PrimaryLavelID=36", eConnString.BussinessOrData, -100)
            If oExeTbl.Rows.Count > 0 Then
                For i = 0 To (oExeTbl.Rows.Count - 1)
                    AccIDBD = CInt(oExeTbl.Rows(i)("accID"))
                    oACC1.MakeBillWiseDue(AccIDBD)
                Next
            End If
            oExeTbl.Dispose()
            oExeTbl = Nothing
        Catch ex As Exception
            ' Rethrows so btnBillDue_Click restores the form and reports the error.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking the label opens the ribbon-style print preview of the grid.
    ''' </summary>
    Private Sub Label1_DoubleClick(sender As Object, e As EventArgs) Handles Label1.DoubleClick
        GridControl1.ShowRibbonPrintPreview()
    End Sub


    ''' <summary>
    ''' Builds a name filter from up to two text fragments, each matched anywhere in nm. Single
    ''' quotes are doubled to fit inside the SQL string literal. When both boxes are filled, the two
    ''' LIKE tests are joined with AND, so 'cash' and 'bank' match only names containing both.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim sAcc As String = ""
        Dim sTxt1 As String = TxtBox1.Text.Trim.Replace("'", "''")
        Dim sTxt2 As String = TxtBox2.Text.Trim.Replace("'", "''")
        If Len(TxtBox1.Text.Trim) > 0 And Len(TxtBox2.Text.Trim) > 0 Then
            sAcc = "where nm like '%" & sTxt1 & "%' AND nm like '%" & sTxt2 & "%'"
        ElseIf Len(TxtBox1.Text.Trim) > 0 And Len(TxtBox2.Text.Trim) = 0 Then
            sAcc = "where nm like '%" & sTxt1 & "%'"
        ElseIf Len(TxtBox1.Text.Trim) = 0 And Len(TxtBox2.Text.Trim) > 0 Then
            sAcc = "where nm like '%" & sTxt2 & "%'"
        Else
            sAcc = ""
        End If

        ' With both boxes empty, the full list is reloaded.
        If Len(sAcc) > 0 Then
            obs.DataSource = oSQL.openQuery("SELECT nm,hid,identifier,UnderGroup,NetBalance FROM AccLedgerList " & sAcc & " ORDER BY nm", eConnString.BussinessOrData, -100)
        Else
            obs.DataSource = oSQL.openQuery("SELECT nm,hid,identifier,UnderGroup,NetBalance FROM AccLedgerList ORDER BY nm", eConnString.BussinessOrData, -100)
        End If

        ' On a match, the boxes are cleared and focus moves to the grid. With no match, the full
        ' list is restored so the search does not leave the grid empty, and focus returns to the
        ' first box.
        If obs.Count > 0 Then
            TxtBox1.Text = ""
            TxtBox2.Text = ""
            GridControl1.DataSource = obs
            GridControl1.Focus()
        Else
            MessageBox.Show("No such accounts available")
            obs.DataSource = oSQL.openQuery("SELECT nm,hID,identifier,UnderGroup,NetBalance FROM AccLedgerList ORDER BY nm", eConnString.BussinessOrData, -100)
            GridControl1.DataSource = obs
            TxtBox1.Focus()
        End If

    End Sub


End Class
End Namespace
