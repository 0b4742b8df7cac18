Imports HisabSys
Imports HisabSys.DataMaster

Namespace HisabGST
''' <summary>
''' Jute purchase details: shows, read only, the item lines of the purchases from the vendor whose
''' account GUID is myVendorguid.
''' </summary>
Public Class frmPurTranJute

    Public Property myVendorguid As String = ""

    Private Sub frmPurTranJute_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            DataGridView1.DataSource = ParamSql.OpenTable("SELECT items.nm AS Item, ItemTran.batch AS Batch, ItemTran.qty AS Qty, ItemTran.billRate AS Rate, ItemTran.gross_amt AS Amount" &
                " FROM ItemTran LEFT OUTER JOIN items ON ItemTran.ItemID = items.hID" &
                " WHERE ItemTran.journalGUID IN (SELECT journalGUID FROM journal WHERE CrAccID IN (SELECT hID FROM acclist WHERE accGUID = @accGUID)) ORDER BY ItemTran.hID", oSQL.Paramertic.MkParam("@accGUID", SqlDbType.Char, myVendorguid))
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
End Class
End Namespace
