' Loads one row per sale bill from the SalesProfit source into the grid when the form opens, with
' its profit and profit percent, ordered by voucher_no. When DateTo is set, only bills dated
' between DateFrom and DateTo are loaded, passed as query parameters. The Print button opens a
' ribbon print preview of the grid, and Escape closes the form.
Imports DevExpress.XtraPrinting
Namespace HisabGST
Public Class frmSalesProfit
    ''' <summary>
    ''' Holds the loaded rows and is bound to the grid only when it has at least one.
    ''' </summary>
    Dim obs As New BindingSource
    ''' <summary>
    ''' The first and last bill date of the month Analysis Reports picks. Left unset, as Sale Bill
    ''' Wise Profit leaves them, every bill is listed.
    ''' </summary>
    Public Property DateFrom As Date
    Public Property DateTo As Date


    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        GridControl1.ShowRibbonPrintPreview()
    End Sub
    Sub ShowGridPreview(ByVal grid As DevExpress.XtraGrid.GridControl)
        Try
            If Not grid.IsPrintingAvailable Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If

            ' Opens the Preview window.
            grid.ShowPrintPreview()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub
    Sub PrintGrid(ByVal grid As DevExpress.XtraGrid.GridControl)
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

    Private Sub frmSalesProfit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Lets the form see Escape before the focused control handles it.
            Me.KeyPreview = True

            Dim vSql As String
            ' Profit Percent is NULL when Pvalue is zero or less, which avoids a divide by zero.
            ' For example, Sales 1200 and Pvalue 1000 give (200 * 100) / 1000 = 20.00.
            vSql = "select voucher_id as [Bill Number],journal_dt as [Bill Date],nm as Customer,GrossAmt as Amount,(Sales-Pvalue) as Profit, " & vbCrLf &
            "CASE WHEN Pvalue > 0 THEN CONVERT(Decimal(10, 2), (Sales-Pvalue) * 100 / Pvalue) END AS [Profit Percent] " & vbCrLf &
            "from SalesProfit " & If(DateTo = Nothing, "", "WHERE journal_dt BETWEEN @DateFrom AND @DateTo ") & "ORDER BY voucher_no"

            ' Only DateTo decides whether the date filter and its parameters are used.
            obs.DataSource = If(DateTo = Nothing, HisabSys.DataMaster.oSQL.openQuery(vSql, 5000),
                                ParamSql.OpenTable(vSql, HisabSys.DataMaster.oSQL.Paramertic.MkParam("@DateFrom", SqlDbType.DateTime, DateFrom), HisabSys.DataMaster.oSQL.Paramertic.MkParam("@DateTo", SqlDbType.DateTime, DateTo)))
            ' With no rows, the grid keeps its previous data source.
            If obs.Count > 0 Then
                GridControl1.DataSource = obs
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub frmSalesProfit_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(Asc(ChrW(Keys.Escape))) Then
            Me.Close()
        End If
    End Sub


End Class
End Namespace
