' Shows the rows of a caller-supplied SQL query in a DevExpress grid. The caller must set myFilter
' before the form loads, because the Load handler runs it once and binds the result through a
' BindingSource. Changing it afterwards has no effect. The Print button opens a ribbon preview.
' ShowGridPreview and PrintGrid preview or print any grid after checking printing support. Escape
' closes the form.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraPrinting
Imports HisabSys

Namespace HisabGST
Public Class frmAnalysisReport

    Dim obs As New BindingSource
    Private _myFilter As String = ""
    ''' <summary>
    ''' Holds a complete query, not only a condition, and it is passed unchanged to openQuery.
    ''' </summary>
    Public Property myFilter() As String
        Set(ByVal value As String)
            _myFilter = value
        End Set
        Get
            Return _myFilter
        End Get
    End Property
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ' Opens the ribbon-style preview window for the grid on this form.
        Me.GridControl1.ShowRibbonPrintPreview()


    End Sub
    Public Sub ShowGridPreview(ByVal grid As GridControl)
        Try
            ' Check whether the GridControl can be previewed.
            If Not grid.IsPrintingAvailable Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If
            ' Open the Preview window.
            grid.ShowPrintPreview()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Public Sub PrintGrid(ByVal grid As GridControl)
        Try
            If Not grid.IsPrintingAvailable Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If
            ' Print.
            grid.Print()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmAnalysisReport_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Me.KeyPreview = True
            ' If the query fails, for example because myFilter is empty or malformed, ShowError
            ' reports it and the grid stays unbound.
            obs.DataSource = oSQL.openQuery(_myFilter, -100)
            GridControl1.DataSource = obs
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmAnalysisReport_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Escape) Then Me.Close()
    End Sub

End Class
End Namespace
