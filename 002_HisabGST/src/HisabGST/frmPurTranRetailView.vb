' When the form loads, one parameterized query joins the voucher's item lines to their item names
' and binds the rows to the grid in hID order; the exit button only closes the form.
Imports HisabSys
Imports HisabSys.DataMaster

Namespace HisabGST
''' <summary>
''' Shows, read only, the item lines of one purchase voucher (journalGUID myHguid).
''' </summary>
Public Class frmPurTranRetailView

    ''' <summary>
    ''' Set this before the form is shown, because the query reads it only once, in Load.
    ''' </summary>
    Public Property myHguid As String = ""

    Private Sub frmPurTranRetailView_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' The left join keeps lines whose ItemID has no items row, showing an empty Item name.
            DataGridView1.DataSource = ParamSql.OpenTable("SELECT items.nm AS Item, ItemTran.batch AS Batch, ItemTran.expdt AS Expiry, ItemTran.qty AS Qty, ItemTran.freeqty AS Free, ItemTran.billRate AS Rate, ItemTran.mrpall AS MRP, ItemTran.TaxPercent AS [Tax %], ItemTran.TaxAmt AS Tax, ItemTran.gross_amt AS Amount" &
                " FROM ItemTran LEFT OUTER JOIN items ON ItemTran.ItemID = items.hID WHERE ItemTran.journalGUID = @journalGUID ORDER BY ItemTran.hID", oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, myHguid))
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
End Class
End Namespace
