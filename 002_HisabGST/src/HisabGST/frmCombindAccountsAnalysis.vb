' A form that lets the user pick up to four company and account pairs, and lists the debit ledger
' entries for each pair together in one grid. The search builds one SELECT per filled pair, each
' against its own "hisab"-prefixed company database. It joins those SELECTs with UNION ALL and
' binds the result to GridControl1 through the obs binding source. The print and preview routines
' hand the grid to the DevExpress printing system.
Imports HisabSys
Imports HisabSys.DataMaster
Namespace HisabGST
Public Class frmCombindAccountsAnalysis
    ''' <summary>
    ''' obs is the binding source between the query result and GridControl1, and it is reassigned on
    ''' each search.
    ''' </summary>
    Dim obs As New BindingSource
    Dim obsJournal As New BindingSource
    Dim obsSundry As New BindingSource
    Dim obsAnalysis As New BindingSource
    ''' <summary>
    ''' sql holds the combined query text from the latest search.
    ''' </summary>
    Dim sql As String = ""

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ' This uses the ribbon-style preview, unlike ShowGridPreview, which opens the plain
        ' preview.
        Me.GridControl1.ShowRibbonPrintPreview()
    End Sub

    Public Sub ShowGridPreview(ByVal grid As DevExpress.XtraGrid.GridControl)

        Try
            ' The library check runs first, so a missing printing library gives a message box
            ' instead of an exception.
            If Not grid.IsPrintingAvailable Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If
            grid.ShowPrintPreview()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Public Sub PrintGrid(ByVal grid As DevExpress.XtraGrid.GridControl)
        Try
            If Not grid.IsPrintingAvailable Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If

            grid.Print()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub frmCombindAccountsAnalysis_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' KeyPreview lets the form see keystrokes before the focused control does, which the
            ' Escape handler below relies on.
            Me.KeyPreview = True
            Me.CompID1.Select()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub frmCombindAccountsAnalysis_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        ' Chr(27) is the Escape character.
        If e.KeyChar = Chr(27) Then
            Me.Close()
        End If
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim sql1 As String = ""
        Dim sql2 As String = ""
        Dim sql3 As String = ""
        Dim sql4 As String = ""
        Dim str1 As String = ""
        Dim str2 As String = ""
        Dim str3 As String = ""
        Dim str4 As String = ""

        ' A pair is used only when both boxes hold non-blank text. For example, company "01" with
        ' account "A1" queries [hisab01].dbo.AccountsLedger where DrAccID = 'A1'. Any "]" is
        ' doubled inside the bracketed name, and any "'" is doubled inside the quoted literal.
        If Not Me.CompID1.Text.ToString.Trim = "" And Not Me.AccID1.Text.ToString.Trim = "" Then
            sql1 = "SELECT journal_dt AS Date, voucher_id as Voucher, DrAccNm as Customer, CrAccNm as Perticulars, amount as Amount FROM [hisab" & Me.CompID1.Text.ToString.Trim.Replace("]", "]]") & "].dbo.AccountsLedger where DrAccID = '" & Me.AccID1.Text.ToString.Trim.Replace("'", "''") & "'"
        Else
            sql1 = ""
        End If

        If Not Me.CompID2.Text.ToString.Trim = "" And Not Me.AccID2.Text.ToString.Trim = "" Then
            sql2 = "SELECT journal_dt AS Date, voucher_id as Voucher, DrAccNm as Customer, CrAccNm as Perticulars, amount as Amount FROM [hisab" & Me.CompID2.Text.ToString.Trim.Replace("]", "]]") & "].dbo.AccountsLedger where DrAccID = '" & Me.AccID2.Text.ToString.Trim.Replace("'", "''") & "'"
        Else
            sql2 = ""
        End If

        If Not Me.CompID3.Text.ToString.Trim = "" And Not Me.AccID3.Text.ToString.Trim = "" Then
            sql3 = "SELECT journal_dt AS Date, voucher_id as Voucher, DrAccNm as Customer, CrAccNm as Perticulars, amount as Amount FROM [hisab" & Me.CompID3.Text.ToString.Trim.Replace("]", "]]") & "].dbo.AccountsLedger where DrAccID = '" & Me.AccID3.Text.ToString.Trim.Replace("'", "''") & "'"
        Else
            sql3 = ""
        End If

        If Not Me.CompID4.Text.ToString.Trim = "" And Not Me.AccID4.Text.ToString.Trim = "" Then
            sql4 = "SELECT journal_dt AS Date, voucher_id as Voucher, DrAccNm as Customer, CrAccNm as Perticulars, amount as Amount FROM [hisab" & Me.CompID4.Text.ToString.Trim.Replace("]", "]]") & "].dbo.AccountsLedger where DrAccID = '" & Me.AccID4.Text.ToString.Trim.Replace("'", "''") & "'"
        Else
            sql4 = ""
        End If

        ' The separator is added only when sql already holds text. So if pairs 1 and 3 are filled,
        ' the result is sql1 UNION ALL sql3, with no leading or doubled UNION.
        sql = ""
        If Not sql1 = "" Then
            sql = sql1
        End If

        If Not sql2 = "" Then
            If Not sql = "" Then sql = sql & " 
                    UNION ALL
                    "
            sql = sql & sql2
        End If
        If Not sql3 = "" Then
            If Not sql = "" Then sql = sql & " 
                    UNION ALL
                    "
            sql = sql & sql3
        End If

        If Not sql4 = "" Then
            If Not sql = "" Then sql = sql & " 
                    UNION ALL
                    "
            sql = sql & sql4
        End If

        ' Every branch selects the same five column aliases, which lets UNION ALL stack the rows
        ' into one grid.
        obs.DataSource = oSQL.openQuery(sql, -100)
        Me.GridControl1.DataSource = obs
    End Sub

End Class
End Namespace
