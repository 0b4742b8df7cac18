' Lists net sales for a chosen date range, summed per manufacturer, route and customer, in a grid.
' On load the range runs from the company opening date to today. The search button runs the query
' and binds the result to the grid through the form's single BindingSource. The print buttons
' preview or print the grid, and Escape closes the form.
Imports System.Windows.Forms

Namespace HisabGST
Public Class frmSaleByMFG
    Inherits HisabSys.oFormBase

    Dim obs As New BindingSource
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        GridControl1.ShowRibbonPrintPreview()
    End Sub

    Public Sub ShowGridPreview(ByVal grid As DevExpress.XtraGrid.GridControl)
        Try
            ' Checks print support first, so a missing printing library shows a message instead of
            ' raising an error.
            If (Not grid.IsPrintingAvailable) Then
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
            If (Not grid.IsPrintingAvailable) Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If
            grid.Print()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Try
            ' ToLongDateString followed by CDate drops the time of day, so both BETWEEN bounds
            ' fall at midnight of the picked dates.
            obs.DataSource = HisabSys.DataMaster.oSQL.openQuery(
                "select mfg As Manufacturer,route As Route,CrParty as 'Customer',sum(NetAmt) AS Amount from RouteMfgItemSales " &
                "WHERE ( journal_dt BETWEEN " & HisabSys.oLIB.Dates.ToSaveSql(CDate(dtFrom.Value.ToLongDateString)) & " AND " & HisabSys.oLIB.Dates.ToSaveSql(CDate(dtTo.Value.ToLongDateString)) & ") " &
                "group by mfg,route,CrParty", -100)
            ' Each search replaces the BindingSource's data, so the grid always shows only the
            ' latest result.
            GridControl1.DataSource = obs

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmSaleByMFG_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' KeyPreview lets the form see key presses before the focused control does, which the
        ' Escape handler needs.
        Me.KeyPreview = True
        dtFrom.Value = HisabSys.BusinessData.Options.Company.OpeningDt
        dtTo.Value = Today
    End Sub

    Private Sub frmSaleByMFG_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' ChrW(27) is the Escape character.
        If e.KeyChar = ChrW(27) Then Me.Close()
    End Sub

End Class
End Namespace
