' Shows a read-only listing of route-wise manufacturer item sales in a grid as soon as the form
' loads. The query's aliases give the grid its column captions, and the class adds print preview
' and printing helpers with the same library check as the other grid forms.
Namespace HisabGST
Public Class RouteMfgItemSale
    Private obs As New BindingSource

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click

        GridControl1.ShowRibbonPrintPreview()


    End Sub
    Public Sub ShowGridPreview(ByVal grid As DevExpress.XtraGrid.GridControl)
        Try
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

    Private Sub RouteMfgItemSale_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' KeyPreview lets the form's KeyPress handler see Escape even while the grid has
            ' focus, so Escape always closes the form.
            Me.KeyPreview = True
            ' Each alias becomes a grid column caption; for example, Voucher_id is shown as Bill
            ' No. Binding through obs lets the grid build its columns from the result. A failing
            ' query goes to the shared error display and leaves the grid empty.
            obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT journal_dt as 'Sale Date',Voucher_id as 'Bill No',Route,CrParty as 'Customer',MFG,nm as 'Item Name',totqty as Qty,NetAmt as Amount FROM RouteMfgItemSales", -100)

            GridControl1.DataSource = obs

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub RouteMfgItemSale_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Keys.Escape is converted to its character code so it can be compared with KeyChar.
        If e.KeyChar = ChrW(Keys.Escape) Then
            Me.Close()
        End If
    End Sub
End Class
End Namespace
