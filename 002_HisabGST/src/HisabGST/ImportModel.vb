Imports Newtonsoft.Json

Namespace HisabGST
''' <summary>
''' Transaction Import Model: the layout of the bill file that Import Purchase Bill reads (one
''' EinvoiceJson entry per item line), shown and saved as a model file.
''' </summary>
Public Class ImportModel

    Private Sub ImportModel_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Dim model As New List(Of EinvoiceJson) From {
                New EinvoiceJson With {.Version = "1.1", .TranDtls = New Trandtls, .DocDtls = New Docdtls, .SellerDtls = New Sellerdtls,
                                       .BuyerDtls = New Buyerdtls, .ValDtls = New Valdtls, .ItemList = New Itemlist}}
            txtModel.Text = JsonConvert.SerializeObject(model, Formatting.Indented)
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            Using dlg As New SaveFileDialog
                dlg.Filter = "Json files (*.json)|*.json"
                dlg.FileName = "ImportModel.json"
                If dlg.ShowDialog() = DialogResult.OK Then IO.File.WriteAllText(dlg.FileName, txtModel.Text)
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
