' Loads item ledger rows into the form's grid when the form opens and lets the user preview or
' print grid data. Every method except the print-button handler catches exceptions and passes them
' to clsCommon.ShowError.
Imports HisabSys
Imports HisabGST.HisabError
Namespace HisabGST
Public Class frmAnalysis

    Private Sub btnPrint_Click(sender As System.Object, e As System.EventArgs) Handles btnPrint.Click
        ' Unlike ShowGridPreview, this skips the printing-availability check and the error
        ' handling.
        GridControl1.ShowRibbonPrintPreview()
    End Sub

    Public Sub ShowGridPreview(ByVal grid As DevExpress.XtraGrid.GridControl)
        Try
            ' When printing support is unavailable, the user gets a message and the method returns
            ' without attempting a preview.
            If grid.IsPrintingAvailable = False Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If
            grid.ShowPrintPreview()
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Uses the same availability check as ShowGridPreview but prints directly, without a preview.
    ''' </summary>
    Public Sub PrintGrid(ByVal grid As DevExpress.XtraGrid.GridControl)
        Try
            If grid.IsPrintingAvailable = False Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If
            grid.Print()
        Catch ex As Exception
            Call clsCommon.ShowError(ex)

        End Try

    End Sub

    Dim obs As New BindingSource
    Private Sub frmAnalysis_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try


            ' The column aliases such as 'Item Description' become the field names that the grid
            ' binds to.
            obs.DataSource = DataMaster.oSQL.openQuery("SELECT journal_dt AS 'Date', entryScreen as 'Origin', nm as 'Item Description', totqty AS 'Quantity', NetRate as 'Rate', NetAmt AS 'Amount', drParty as 'To', crParty AS 'From' FROM ItemLedger", -100)
            GridControl1.DataSource = obs
        Catch ex As Exception
            Call clsCommon.ShowError(ex)

        End Try


    End Sub
End Class
End Namespace
