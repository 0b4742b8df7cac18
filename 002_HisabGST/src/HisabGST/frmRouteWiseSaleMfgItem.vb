' Shows sales totals per manufacturer, route and item for a chosen period in a DevExpress grid,
' with print and preview helpers. A search runs three dialogs in order (period, manufacturer list,
' route list) and splices the manufacturer and route choices straight into one SQL query against
' RouteMfgItemSales. The result reaches GridControl1 through a BindingSource kept for the form's
' life. Escape closes the form because key preview is switched on at load.
Imports HisabGST.HisabError.clsCommon
Imports HisabSys.DataMaster
Namespace HisabGST
Public Class frmRouteWiseSaleMfgItem

    ''' <summary>
    ''' Reused on every search, so a new query replaces the grid's rows instead of adding a new
    ''' binding.
    ''' </summary>
    Private obs As New BindingSource


    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        GridControl1.ShowRibbonPrintPreview()
    End Sub

    Public Sub ShowGridPreview(ByVal grid As DevExpress.XtraGrid.GridControl)
        Try
            ' Both helpers stop with a message, rather than printing, when the grid reports
            ' printing is unavailable.
            If Not grid.IsPrintingAvailable Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If
            grid.ShowPrintPreview()
        Catch ex As Exception
            ShowError(ex)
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
            ShowError(ex)
        End Try
    End Sub


    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim dateFrom As Date
        Dim dateTo As Date

        HisabSys.ZENVAREX.DialogTo.Periodx(dateFrom, dateTo)

        Dim sqlCommand As String = ""

        Dim sqlMFG As String
        ' The returned text goes right after the table name and before " AND", so it has to begin
        ' the WHERE clause itself.
        sqlMFG = ShowMFGList()
        sqlCommand = sqlMFG

        Dim routeGUID As String = ""
        Dim frmRoute As New frmRouteListMulti
        frmRoute.ShowDialog()
        frmRoute.Dispose()
        ' The route choice must finish the condition that starts with "RouteGUID ".
        routeGUID = frmRoute.myChoice

        Try

            ' Round-tripping through ToLongDateString drops the time of day, so both bounds become
            ' midnight; rows are summed per mfg, route and nm.
            obs.DataSource = oSQL.openQuery("select mfg As Manufacturer,route As Route,nm as Items,sum(TotQty) AS Quantity,sum(NetAmt) AS Amount from RouteMfgItemSales " & sqlCommand & " AND RouteGUID " & routeGUID & " AND ( journal_dt BETWEEN " & HisabSys.oLIB.Dates.ToSaveSql(CDate(dateFrom.ToLongDateString)) & " AND " & HisabSys.oLIB.Dates.ToSaveSql(CDate(dateTo.ToLongDateString)) & ") group by mfg,route,nm ORDER BY mfg,route,nm")
            GridControl1.DataSource = obs
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    Private Function ShowMFGList() As String
        Try
            Dim getClient As New frmMFG_MultiList()
            getClient.ShowDialog()
            getClient.Dispose()
            Return getClient.myChoice
        Catch ex As Exception
            ShowError(ex)
            Return Nothing
        End Try
    End Function

    Private Sub frmRouteWiseSaleMfgItem_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Without key preview, a focused child control would get the Escape key press and the
        ' form's handler would not run.
        Me.KeyPreview = True
    End Sub

    Private Sub frmRouteWiseSaleMfgItem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Escape) Then
            Me.Close()
        End If
    End Sub
End Class
End Namespace
