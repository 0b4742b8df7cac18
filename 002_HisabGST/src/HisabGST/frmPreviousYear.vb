' Loads item transaction rows from the OldItemtranDetails table into a grid when the form opens,
' and lets the user preview them for printing. The load handler fills the obs binding source from
' a SQL query and binds GridControl1 to it. The print button previews that grid. Two public
' helpers preview or print any grid passed in, after checking that printing is available.
Namespace HisabGST
Public Class frmPreviousYear
    Inherits HisabSys.oFormBase

    Private obs As New BindingSource
    Private obsJournal As New BindingSource
    Private obsSundry As New BindingSource
    Private obsAnalysis As New BindingSource


    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click

        GridControl1.ShowRibbonPrintPreview()

    End Sub

    Public Sub ShowGridPreview(ByVal grid As DevExpress.XtraGrid.GridControl)
        Try
            ' Shows a message and returns instead of previewing when printing is unavailable; any
            ' other exception goes to the shared error display.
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

    Private Sub frmPreviousYear_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim sQL As String = ""
            sQL = "SELECT journal_dt,voucher_id,party,Itemname,batch,qty,freeqty,totqty,billRate, prate, mrpall, idiscPercent, TradeDiscPercent, TaxPercent, EDamt, NetRate,LotPercent,dr_side FROM dbo.OldItemtranDetails"
            ' If the query throws, GridControl1 is never bound and the error is shown instead.
            obs.DataSource = HisabSys.DataMaster.oSQL.openQuery(sQL, -100)
            GridControl1.DataSource = obs
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
