' Loads every ItemsList row into the DevExpress grid so its HSN and drug type can be edited, then
' writes those two columns back to the items table. Load and the fill button run the same query
' and replace the shared table dt. Save walks whatever rows dt holds.
Imports DevExpress.XtraGrid
Imports HisabSys

Namespace HisabGST
Public Class frmDrugType
    Private obs As New BindingSource()
    Private strID As Integer = 0

    ''' <summary>
    ''' The grid is bound to this table, so grid edits land in its rows, which save then reads.
    ''' </summary>
    Dim dt As New DataTable
    Private Sub frmDrugType_DE() Handles Me.DE
        Try
            ' Pressing Escape clicks btnExit.
            Me.CancelButton = btnExit
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmDrugType_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            dt.Clear()
            ' HSN and DrugType are trimmed in SQL, so the grid shows them without padding.
            dt = oSQL.openQuery("SELECT nm,TaxPercent,ltrim(rtrim(hsn)) as hsn,ltrim(rtrim(DrugType)) as DrugType,hID from ItemsList ORDER BY nm", eConnString.BussinessOrData, -100)
            With GridControl1
                .DataSource = dt
            End With
            GridControl1.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs)

        Me.Close()
    End Sub

    Private Sub btnFillItems_Click(sender As Object, e As EventArgs) Handles btnFillItems.Click
        Try
            ' Replacing dt throws away any unsaved grid edits.
            dt.Clear()
            dt = oSQL.openQuery("SELECT nm,TaxPercent,ltrim(rtrim(hsn)) as hsn,ltrim(rtrim(DrugType)) as DrugType,hID from ItemsList ORDER BY nm", eConnString.BussinessOrData, -100)
            GridControl1.DataSource = dt
            GridControl1.Select()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnSaveDetails_Click(sender As Object, e As EventArgs) Handles btnSaveDetails.Click
        Try
            ' With no rows the loop is skipped, but the success message still shows.
            If dt.Rows.Count > 0 Then
                Dim o As New sUpdateSQL
                ' Each row sends its own UPDATE. If one fails, rows already updated stay changed
                ' and the error is shown.
                For Each d As DataRow In dt.Rows
                    o.TABLEc = "items"
                    o.SETc = oLIB.GetExpr("HSN", d("hsn").ToString.Trim, eDataType.Strings) & "," & oLIB.GetExpr("DrugType", d("DrugType").ToString.Trim, eDataType.Strings)
                    ' For example, hID 42 gives "hID=42", which updates that single item.
                    o.WHEREc = "hID=" & d("hID").ToString
                    oSQL.Run.UpdateCommand(o.GetSql, eConnString.BussinessOrData)
                Next

            End If
            MessageBox.Show("Completed Successfully")
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub
End Class
End Namespace
