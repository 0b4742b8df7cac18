Imports Newtonsoft.Json

Namespace HisabGST
''' <summary>
''' Import Purchase Bill: reads a supplier's bill in the JSON that FrmCreateJson writes (one
''' EinvoiceJson entry per item line) and shows its lines.
''' </summary>
Public Class ImportPurchaseBill

    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click
        Try
            Using dlg As New OpenFileDialog
                dlg.Filter = "Json files (*.json)|*.json|All files (*.*)|*.*"
                If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
                Dim bill As List(Of EinvoiceJson) = JsonConvert.DeserializeObject(Of List(Of EinvoiceJson))(IO.File.ReadAllText(dlg.FileName))
                Dim tbl As New DataTable
                For Each c As String In New String() {"Bill No", "Date", "Supplier", "GSTIN", "Item", "HSN", "Qty", "Free", "Rate", "GST %", "Taxable", "Amount"}
                    tbl.Columns.Add(c)
                Next
                For Each j As EinvoiceJson In If(bill, New List(Of EinvoiceJson))
                    Dim it As Itemlist = If(j.ItemList, New Itemlist)
                    tbl.Rows.Add(j.DocDtls?.No, j.DocDtls?.Dt, j.SellerDtls?.LglNm, j.SellerDtls?.Gstin, it.PrdDesc, it.HsnCd,
                                 it.Qty, it.FreeQty, it.UnitPrice, it.GstRt, it.AssAmt, it.TotItemVal)
                Next
                lblFile.Text = dlg.FileName
                DataGridView1.DataSource = tbl
            End Using
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
End Class
End Namespace
