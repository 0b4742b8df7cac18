' Lets the user view the ListMaster entries of group 8 in a grid and save each entry's is_inactive
' flag back to the database. Load fills the shared DataTable dt, the grid edits it in place, and
' the save button reads the same dt, so saving depends on Load having filled it first.
Imports HisabSys
Imports HisabGST.HisabError.clsCommon

Namespace HisabGST
Public Class frmTax
    Dim obs As New BindingSource
    Dim strID As Int32 = 0
    Dim dt As New DataTable
    Private Sub frmTax_DE() Handles Me.DE
        Try
            Me.CancelButton = btnExit
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub
    Private Sub frmTax_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            dt.Clear()
            ' hID is fetched along with the shown columns so that saving can address each row by
            ' its key.
            dt = DataMaster.oSQL.openQuery("select nm,listValue,is_inactive,hID from ListMaster WHERE underGroupID=8 ORDER BY nm", eConnString.BussinessOrData, -100)
            With GridControl1
                .DataSource = dt
            End With
            GridControl1.Focus()
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub
    Private Sub btnExit_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub btnSaveDetails_Click(sender As Object, e As EventArgs) Handles btnSaveDetails.Click
        Try
            If dt.Rows.Count > 0 Then
                Dim objCom As New sUpdateSQL
                ' Every row is written, whether it was edited or not, with one UPDATE per row
                ' keyed on hID, so 12 rows give 12 statements.
                For Each row As DataRow In dt.Rows
                    objCom.TABLEc = "ListMaster"
                    objCom.SETc = oLIB.GetExpr("is_inactive", row.Item("is_inactive").ToString, eDataType.Strings)
                    objCom.WHEREc = "hID=" & row.Item("hID").ToString
                    DataMaster.oSQL.Run.UpdateCommand(objCom.GetSql, eConnString.BussinessOrData)
                Next
            End If
            ' This message appears even when the table is empty, because it sits outside the
            ' row-count check.
            MessageBox.Show("Completed Successfully")
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub


End Class
End Namespace
