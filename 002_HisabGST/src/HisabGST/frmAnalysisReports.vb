' Lets the user pick an analysis report from a list and opens the matching window. The print
' button and a double-click on the list share one handler, which branches on the selected row. Row
' 0 asks for a month, turns it into a first-to-last-day range and opens the sales profit form with
' it. Row 1 shows the manufacturer picker and displays its choice. Row 2 takes a manufacturer
' selection and a period and builds a purchase query for a report form. Each working branch then
' clears HisabSys memory, forces a garbage collection and returns focus here.
Namespace HisabGST
Public Class frmAnalysisReports
    Public Property myDateFrom As String
    Public Property myDateTo As String
    Dim oLookList1 As New oLookList
    Dim datatableMain As New DataTable
    Private Sub frmGSTreports_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            oAEM1.CancelByEsc = True         '' if true then esc key cancel update mode
            ' With btnExit as CancelButton, pressing Esc clicks btnExit, so Esc closes the form.
            Me.CancelButton = btnExit
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' SelectedIndex is -1 when no row is selected. That matches no Case, so nothing opens and the
    ''' method just returns.
    ''' </summary>
    Private Sub btnPrintGSTR1_Click(sender As Object, e As EventArgs) Handles btnPrint.Click, ListBoxAnalysis.DoubleClick

        Dim _cParam As New HisabSys.sCrystalAttribs
        _cParam.SetDefault()
        _cParam.WinTitle = "Analysis Reports"
        _cParam.DisplayGroupTree = False
        _cParam.ShowGroupTreeButton = False

        Try
            Select Case ListBoxAnalysis.SelectedIndex
                Case Is = 0
                    Try
                        Dim MDate46 As Date
                        Dim FromDate46 As Date
                        Dim ToDate46 As Date
                        ToDate46 = Now
                        Dim obj11 As New MonthPicker
                        obj11.ShowDialog()
                        obj11.Dispose()
                        MDate46 = obj11.myChoice
                        Dim MDateM As Date = #1/1/2099#
                        Dim ccv As Integer = DateTime.Compare(MDateM, MDate46)
                        ' The range runs from day 1 to the month's day count. For example,
                        ' February of a leap year gives 29, so ToDate46 falls on day 29.
                        Dim DaysOfMonth As Integer = Date.DaysInMonth(MDate46.Year, MDate46.Month)
                        FromDate46 = New Date(MDate46.Year, MDate46.Month, 1)
                        ToDate46 = New Date(MDate46.Year, MDate46.Month, DaysOfMonth)

                        Dim alist As New Collections.ArrayList
                        alist.Add(FromDate46)
                        alist.Add(ToDate46)

                        ' The ArrayList holds the start date at index 0 and the end date at index
                        ' 1. These feed DateFrom and DateTo in that order.
                        Dim frmSalesProfit As New frmSalesProfit With {.DateFrom = alist(0), .DateTo = alist(1)}
                        frmSalesProfit.ShowDialog()
                        frmSalesProfit.Dispose()
                        frmSalesProfit = Nothing
                    Catch ex As Exception
                        HisabSys.MyError.ViewSingle(ex, Nothing)

                    Finally
                        ' Finally runs whether the branch succeeded or failed, so the memory clear
                        ' and collection happen after every attempt.
                        HisabSys.ZENVAREX.Memory.Clear()
                        GC.Collect()
                    End Try
                    ' Returns focus to this form once the modal dialog has closed.
                    Me.Focus()
                    Return
                Case Is = 1
                    Try
                        Dim frmMFG_List As New frmMFG_List
                        frmMFG_List.ShowDialog()
                        frmMFG_List.Dispose()
                        MessageBox.Show(frmMFG_List.myChoice.ToString)
                    Catch ex As Exception
                        HisabSys.MyError.ViewSingle(ex, Nothing)
                    Finally
                        HisabSys.ZENVAREX.Memory.Clear()
                        GC.Collect()
                    End Try

                    Me.Focus()
                    Return
                Case Is = 2
                    Try
                        Dim frmMFG_List As New frmMFG_MultiList
                        frmMFG_List.ShowDialog()
                        frmMFG_List.Dispose()
                        Dim X1 As Date
                        Dim X2 As Date

                        ' Periodx fills X1 and X2 by reference with the chosen period, using an
                        ' opening-to-closing span and no restriction.
                        HisabSys.ZENVAREX.DialogTo.Periodx(X1, X2, HisabSys.ePeriodSpan.OpenToClose, HisabSys.eSpanRestrict.NoRestrict, True, True)
                        Dim frm49 As New frmAnalysisReport
                        frm49.Text = "Manufacturer wise purchase"
                        ' The manufacturer choice is pasted straight after the view name, and the
                        ' SQL continues with "and journal_dt between". So the choice text must
                        ' supply the WHERE condition for the query to parse. Both dates are
                        ' formatted as yyyy-MM-dd and passed through ToSave before concatenation.
                        frm49.myFilter = "select voucher_id as 'Bill No', journal_dt as 'Invoice Date', CrAcNm as Supplier,CrAcAddress as Address,MFG,nm as Item, totqty,mybatch as Batch,expdt,mrpall as MRP,billRate,gross_amt as Taxable, NetAmt  
                                            from ItemLedgerForPurchaseBillPrint " & frmMFG_List.myChoice.ToString & " and journal_dt between " & HisabSys.oLIB.Strings.ToSave(X1.ToString("yyyy-MM-dd")) & " and " & HisabSys.oLIB.Strings.ToSave(X2.ToString("yyyy-MM-dd"))
                        Try
                            Select Case frm49.ShowDialog()
                                Case DialogResult.OK
                            End Select
                        Finally
                            ' The inner Finally disposes the report form even if ShowDialog
                            ' throws.
                            frm49.Dispose()
                        End Try
                    Catch ex As Exception
                        HisabSys.MyError.ViewSingle(ex, Nothing)

                    Finally
                        HisabSys.ZENVAREX.Memory.Clear()
                        GC.Collect()
                    End Try

                    Me.Focus()
                    Return
                Case Is = 3

                    ' Rows 3 to 5 open nothing and only refocus the form.
                    Me.Focus()
                    Return

                Case Is = 4

                    Me.Focus()
                    Return

                Case Is = 5

                    Me.Focus()
                    Return
            End Select
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
        Return
    End Sub

    ''' <summary>
    ''' Shows the single manufacturer picker and returns its myChoice. If anything throws, it shows
    ''' the error and returns Nothing.
    ''' </summary>
    Private Function ShowMFGList() As String
        Try
            Dim X As New frmMFG_List
            X.ShowDialog()
            X.Dispose()
            Return X.myChoice
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Works like ShowMFGList but uses the multi-select picker, returning its myChoice, or Nothing
    ''' after an error.
    ''' </summary>
    Private Function ShowMultiMFGList() As String
        Try
            Dim X As New frmMFG_MultiList
            X.ShowDialog()
            X.Dispose()
            Return X.myChoice
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try

    End Function
    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        ' Closing here also serves the Esc key, through the CancelButton set on load.
        Me.Close()
    End Sub

End Class
End Namespace
