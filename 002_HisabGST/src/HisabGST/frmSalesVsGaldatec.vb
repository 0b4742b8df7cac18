' Lists sales journals whose debit amount differs from the grouped item-transaction gross total,
' for checking sales postings against item totals. On form load one SQL query fills GridControl1
' and writes the row count to Label1. The Print button and the Enter key in the grid both open the
' ribbon print preview. The two public helpers preview or print any grid passed in, after checking
' that DevExpress printing is available.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraPrinting
Imports HisabSys.DataMaster
Imports HisabSys.AEM
Imports HisabGST.HisabError
Namespace HisabGST
Public Class frmSalesVsGaldatec

    Dim obs As New BindingSource
    Public Sub ShowGridPreview(grid As GridControl)
        Try
            ' Shows a message and returns without printing when the DevExpress printing library is
            ' not available.
            If Not grid.IsPrintingAvailable Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If
            grid.ShowPrintPreview()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Public Sub PrintGrid(grid As GridControl)
        Try
            If Not grid.IsPrintingAvailable Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If
            grid.Print()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmSalesVsGaldatec_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Dim query As String = ""


            ' The inner join pairs each sales journal with its grouped item totals by JournalID,
            ' and the final condition keeps only mismatches: dr_amt 1180 against TotGross 1000 is
            ' shown, while 1000 against 1000 is left out.
            query = "select SalesWithJournalID.journal_dt,SalesWithJournalID.voucher_id,
                    ItemTranGroupByJournalGUID.JournalID,SalesWithJournalID.GrossAmt,NetAmt,TotGross,TotTax,journalGUID,TotCess,
                    SalesWithJournalID.nm,SalesWithJournalID.dr_amt 
                    from ItemTranGroupByJournalGUID inner join
                    SalesWithJournalID on 
                    SalesWithJournalID.journalID = ItemTranGroupByJournalGUID.JournalID
                    WHERE ItemTranGroupByJournalGUID.JournalID in(select JournalID from SalesWithJournalID) and 
                    SalesWithJournalID.dr_amt <> ItemTranGroupByJournalGUID.TotGross"


            Dim dt As DataTable = Nothing
            dt = oSQL.openQuery(query, -100)
            If dt IsNot Nothing Then
                ' On a null or empty result the grid is not bound and Label1 keeps its previous
                ' text.
                If dt.Rows.Count > 0 Then

                    With GridControl1
                        .DataSource = dt
                    End With
                    Label1.Text = dt.Rows.Count.ToString()
                    GridControl1.Focus()
                End If
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        GridControl1.ShowRibbonPrintPreview()
    End Sub

    Private Sub GridControl1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles GridControl1.KeyPress
        Try
            ' Chr(13) is the Enter key, which routes through btnPrint so both paths open the same
            ' preview.
            If e.KeyChar = Chr(13) Then
                btnPrint.PerformClick()
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
