' Lists drug sales from SchDrugSalesRegister between two chosen dates in a grid, bound through the
' shared BindingSource obs. Loading presets the range to the company's opening and closing dates.
' Search reruns the query and rebinds. Print opens a ribbon preview, and Escape closes the form.
Imports System.Windows.Forms
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabGST.HisabError
Namespace HisabGST
Public Class frmSaleByDrugType
    Dim obs As New BindingSource
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        GridControl1.ShowRibbonPrintPreview()
    End Sub
    Public Sub ShowGridPreview(grid As DevExpress.XtraGrid.GridControl)
        Try
            ' A grid reports printing unavailable when the XtraPrinting library cannot be loaded,
            ' so a message is shown instead of an exception.
            If Not grid.IsPrintingAvailable Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If
            grid.ShowPrintPreview()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Public Sub PrintGrid(grid As DevExpress.XtraGrid.GridControl)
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
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Try
            ' ToLongDateString followed by CDate drops the time of day, so both bounds are passed
            ' to the query as midnight values. The aliases become the grid's column names.
            obs.DataSource = oSQL.openQuery("select journal_dt As 'Sale Date',voucher_id As 'Sale Memo',Customer,Address,Doctor,nm as 'Medicine Name',mybatch as 'Batch',expdt as 'Expiry',DrgType as 'Drug Type',totqty as 'Quantity',saleunit as 'Unit' from SchDrugSalesRegister WHERE ( journal_dt BETWEEN " + oLIB.Dates.ToSaveSql(CDate(dtFrom.Value.ToLongDateString)) + " AND " + oLIB.Dates.ToSaveSql(CDate(dtTo.Value.ToLongDateString)) + ") order by journal_dt,voucher_id", -100)
            GridControl1.DataSource = obs
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub frmSaleByDrugType_Load(sender As Object,e As EventArgs) Handles MyBase.Load
        ' Without KeyPreview, KeyPress would not reach the form while a child control has focus.
        Me.KeyPreview = True
        dtFrom.Value = BusinessData.Options.Company.OpeningDt
        dtTo.Value = BusinessData.Options.Company.ClosingDt
    End Sub
    Private Sub frmSaleByDrugType_KeyPress(sender As Object,e As KeyPressEventArgs) Handles MyBase.KeyPress
        ' Character 27 is Escape.
        If e.KeyChar = Chr(27) Then
            Me.Close()
        End If
    End Sub
End Class
End Namespace
