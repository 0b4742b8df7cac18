' Loads every row of the InventoryProfit table, sorted by item name, into the grid when the form
' opens, and offers helpers to preview or print any grid. The shared binding source holds the
' query result, and the grid is bound to it only when the query returns rows. Pressing Escape
' anywhere on the form closes it.
Namespace HisabGST
Public Class frmInventoryProfit
    Dim obs As New BindingSource
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ' Opens the ribbon-style preview directly, without the printing-library check done by
        ' ShowGridPreview and PrintGrid.
        Me.GridControl1.ShowRibbonPrintPreview()
    End Sub

    Public Sub ShowGridPreview(ByVal grid As DevExpress.XtraGrid.GridControl)
        Try
            ' When printing is unavailable, the user gets a message and the method returns instead
            ' of calling into the missing library.
            If grid.IsPrintingAvailable = False Then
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
            If grid.IsPrintingAvailable = False Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If
            grid.Print()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmInventoryProfit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' KeyPreview sends keys to the form's KeyPress handler first, so Escape works even
            ' while the grid has focus.
            Me.KeyPreview = True
            obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT * FROM InventoryProfit ORDER BY [Item Name]", 5000)
            ' With zero rows, the grid is left unbound rather than being given an empty source.
            If obs.Count > 0 Then Me.GridControl1.DataSource = obs
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmInventoryProfit_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Escape) Then Me.Close()
    End Sub
End Class
End Namespace
