' Lists customer and supplier ledger accounts in a grid. For the selected account, it works out
' opening and closing totals over a period the user picks, then previews a combined ledger report.
' The grid is bound through the BindingSource obs, which the load and search handlers refill. The
' report handler always reads obs.Current, so the selected row decides the account.
' Double-clicking the grid, clicking btnPrint and pressing Enter in the grid all reach that same
' report handler.
Imports HisabSys
Imports HisabSys.ZENVAREX
Imports HisabSys.oLIB
Imports DevExpress.XtraGrid
Namespace HisabGST
Public Class PrintCombindLedger
    Inherits HisabSys.oFormBase
    ''' <summary>
    ''' Holds the account list. The load and search handlers replace its DataSource, and the report
    ''' handler reads the selected row's hID from Current.
    ''' </summary>
    Private obs As New BindingSource()
    Private oACC1 As New oAccounts()
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Checks IsPrintingAvailable first, so a missing printing library gives a message rather than
    ''' an exception; any other failure goes to ShowError.
    ''' </summary>
    Sub ShowGridPreview(ByVal grid As GridControl)
        Try
            If Not grid.IsPrintingAvailable Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If
            grid.ShowPrintPreview()
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Uses the same guard as ShowGridPreview, but sends the grid straight to the printer.
    ''' </summary>
    Sub PrintGrid(ByVal grid As GridControl)
        Try
            If Not grid.IsPrintingAvailable Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If
            grid.Print()
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub
    Private Sub PrintCombindLedger_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ' Starts with only accounts whose UnderGroup is Customer or Supplier, sorted by name;
            ' the search handler reuses this query when both search boxes are empty.
            obs.DataSource = DataMaster.oSQL.openQuery("SELECT nm,hID,identifier,UnderGroup,NetBalance FROM AccLedgerList where UnderGroup='Customer' or UnderGroup='Supplier' ORDER BY nm", eConnString.BussinessOrData, -100)
            GridControl1.DataSource = obs
            ' Assigning CancelButton lets Esc trigger btnExit and close the form.
            Me.CancelButton = btnExit
            oAEM1.CancelByEsc = True
            GridControl1.Focus()
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

   
    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Handles both the grid double-click and btnPrint, and Enter in the grid arrives here through
    ''' PerformClick. Every query keys on the hID of obs.Current, so with no current row the lookup
    ''' throws and the Catch shows the error.
    ''' </summary>
    Private Sub GridControl1_DoubleClick(sender As System.Object, e As System.EventArgs) Handles GridControl1.DoubleClick, btnPrint.Click
        Try
            Dim dt1, dt2 As Date
            ' The dialog fills dt1 and dt2. Opening figures use entries strictly before dt1, and
            ' closing figures use entries up to and including dt2.
            Call ZENVAREX.DialogTo.Periodx(dt1, dt2, ePeriodSpan.DefaultToDefault, eSpanRestrict.NoRestrict, True, True)
            Dim opening As Decimal
            Dim drObj As Object

            ' Net opening sums the amount column over the account's entries before dt1. SUM over
            ' no rows yields NULL, so the checks below leave opening at zero when the result is
            ' Nothing or has empty text, as DBNull.Value does.
            drObj = DataMaster.oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE DrAccID = " & obs.Current("hID").ToString & " AND journal_dt < " & dt1.ToSaveSql)
            If Not drObj Is Nothing Then
                If (drObj.ToString).Length > 0 Then
                    opening = drObj
                End If
            End If

            Dim crObj As Object
            Dim OpeningDr, openingCr As Decimal

            ' Debit and credit openings both sum dr_amt, split by dr_side: 1 goes to OpeningDr and
            ' 0 to openingCr. For example, earlier entries of 500 with dr_side 1 and 200 with
            ' dr_side 0 give 500 and 200.
            drObj = DataMaster.oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & obs.Current("hID").ToString & " AND dr_side=1 AND journal_dt < " & dt1.ToSaveSql)
            If Not drObj Is Nothing Then
                If (drObj.ToString).Length > 0 Then
                    OpeningDr = drObj
                End If
            End If

            crObj = DataMaster.oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & obs.Current("hID").ToString & " AND dr_side=0 AND journal_dt < " & dt1.ToSaveSql)
            If Not crObj Is Nothing Then
                If (crObj.ToString).Length > 0 Then
                    openingCr = crObj
                End If
            End If

            '-----Closing balance---

            Dim closingAmt As Decimal
            Dim prdObj As Object

            ' Closing totals repeat the opening queries with <= dt2, so they cover everything up
            ' to the period end, including pre-period entries, not just the period itself.
            prdObj = DataMaster.oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE DrAccID = " & obs.Current("hID").ToString & " AND journal_dt <= " & dt2.ToSaveSql)
            If Not prdObj Is Nothing Then
                If (prdObj.ToString).Length > 0 Then
                    closingAmt = prdObj
                End If
            End If

            Dim closdrObj, closcrObj As Object
            Dim closedrAmt, closecrAmt As Decimal

            closdrObj = DataMaster.oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & obs.Current("hID").ToString & " AND dr_side=1 AND journal_dt <= " & dt2.ToSaveSql)
            If Not closdrObj Is Nothing Then
                If (closdrObj.ToString).Length > 0 Then
                    closedrAmt = closdrObj
                End If
            End If


            closcrObj = DataMaster.oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = " & obs.Current("hID").ToString & " AND dr_side=0 AND journal_dt <= " & dt2.ToSaveSql)
            If Not closcrObj Is Nothing Then
                If (closcrObj.ToString).Length > 0 Then
                    closecrAmt = closcrObj
                End If
            End If

            Dim hID As Integer = obs.Current("hID")
            ' The report receives nine values in this order: the two dates, net opening, opening
            ' Dr, opening Cr, closing Dr, closing Cr, net closing and the account id. Reordering
            ' the Add calls changes what each position holds.
            Dim ocolname As New ArrayList

            ocolname.Add(dt1)
            ocolname.Add(dt2)
            ocolname.Add(opening)
            ocolname.Add(OpeningDr)
            ocolname.Add(openingCr)
            ocolname.Add(closedrAmt)
            ocolname.Add(closecrAmt)
            ocolname.Add(closingAmt)
            ocolname.Add(hID)

            Dim oAttr As New HisabSys.sCrystalAttribs
            oAttr.SetDefault()
            oAttr.WinTitle = "ACCOUNTS INVENTORY COMBINED LEDGER"
            oAttr.DisplayGroupTree = False
            oAttr.ShowGroupTreeButton = False

            HisabSAP.Reports.Preview("ReportCombinedLedger.rpt", oAttr, "", ocolname, Nothing)
            Me.Focus()
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


    Private Sub GridControl1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles GridControl1.KeyPress
        Try
            ' Chr(13) is the Enter key; PerformClick routes it into the shared report handler.
            If e.KeyChar = Chr(13) Then
                btnPrint.PerformClick()
            End If
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub Label1_DoubleClick(sender As Object, e As System.EventArgs) Handles Label1.DoubleClick
        ' Double-clicking the label opens the grid's ribbon print preview without going through
        ' ShowGridPreview.
        GridControl1.ShowRibbonPrintPreview()
    End Sub

    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click
        Dim search As String = ""
        ' Either box alone matches names containing that text, while both together require a name
        ' containing both fragments. Single quotes are doubled so a fragment with an apostrophe
        ' stays inside the SQL string literal.
        If Len(TxtBox1.Text.Trim) > 0 And Len(TxtBox2.Text.Trim) > 0 Then
            search = "where nm like '%" & TxtBox1.Text.Trim.Replace("'", "''") & "%' AND nm like '%" & TxtBox2.Text.Trim.Replace("'", "''") & "%'"
        ElseIf Len(TxtBox1.Text.Trim) > 0 And Len(TxtBox2.Text.Trim) = 0 Then
            search = "where nm like '%" & TxtBox1.Text.Trim.Replace("'", "''") & "%'"
        ElseIf Len(TxtBox1.Text.Trim) = 0 And Len(TxtBox2.Text.Trim) > 0 Then
            search = "where nm like '%" & TxtBox2.Text.Trim.Replace("'", "''") & "%'"
        Else
            search = ""
        End If

        ' A name search is not limited to the Customer and Supplier groups; only an empty search
        ' falls back to that filter.
        If Len(search) > 0 Then
            obs.DataSource = DataMaster.oSQL.openQuery("SELECT nm,hid,identifier,UnderGroup,NetBalance FROM AccLedgerList " & search & " ORDER BY nm", eConnString.BussinessOrData, -100)
        Else
            obs.DataSource = DataMaster.oSQL.openQuery("SELECT nm,hid,identifier,UnderGroup,NetBalance FROM AccLedgerList where UnderGroup='Customer' or UnderGroup='Supplier' ORDER BY nm", eConnString.BussinessOrData, -100)
        End If

        ' The boxes are cleared only when rows come back, so a search with no results keeps the
        ' typed text for editing.
        If obs.Count > 0 Then
            TxtBox1.Text = "" : TxtBox2.Text = ""
            GridControl1.DataSource = obs
            GridControl1.Focus()
        Else
            MessageBox.Show("No such accounts available")
            ' After an empty result, the list reloads with every account, not only customers and
            ' suppliers, so the grid is not left blank.
            obs.DataSource = DataMaster.oSQL.openQuery("SELECT nm,hID,identifier,UnderGroup,NetBalance FROM AccLedgerList ORDER BY nm", eConnString.BussinessOrData, -100)
            TxtBox1.Focus()
        End If
    End Sub
End Class
End Namespace
