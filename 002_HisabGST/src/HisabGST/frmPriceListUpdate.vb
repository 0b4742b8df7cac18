' Shows the items that pass the load filter in an editable grid, with their unit and any stored
' prices, and writes edited prices back to PriceList. The load handler fills the form-level table
' and binds it to the grid, so grid edits go straight into that table. The save handler walks that
' same table row by row, so it relies on a prior load.
Imports HisabSys
Imports DevExpress.XtraEditors
Imports HisabGST.HisabError

Namespace HisabGST
Public Class frmPriceListUpdate
    Private obs As New BindingSource
    Private strID As Integer = 0
    ''' <summary>
    ''' Shared by load and save; as the grid's data source, it holds the edited rows that save
    ''' writes.
    ''' </summary>
    Dim dt As New DataTable

    Private Sub frmPriceListUpdate_DE() Handles Me.DE
        Try
            Me.CancelButton = btnExit
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub frmPriceListUpdate_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            dt.Clear()
            ' The left joins keep items that have no unit or no price list row; their missing
            ' columns come back as DBNull.
            dt = DataMaster.oSQL.openQuery("select Items.hid as ItemID, Items.nm, Items.itemAlias,Items.packing, units.UnitName, PriceList.ItemID, PriceList.mrp, PriceList.rate1, PriceList.rate2, PriceList.rate3 from Items 
left join units on items.unitID = units.hID
left join PriceList on items.hID = PriceList.ItemID
where Items.hid>20 and Items.is_ledger<2 order by nm", eConnString.Bussiness, -100)

            With GridControl1
                .DataSource = dt
            End With

            GridControl1.Focus()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub btnExit_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub
    Private Sub btnSaveDetails_Click(sender As Object, e As EventArgs) Handles btnSaveDetails.Click
        Try
            ' Each grid row's stored price is replaced just before its new row is written, so
            ' items outside the load filter keep their prices.
            If dt.Rows.Count > 0 Then
                Dim tableName As String
                Dim sColumnNames As String
                Dim sColumnValues As String
                tableName = "PriceList"
                sColumnNames = "ItemID, mrp, rate1, rate2, rate3"
                For Each item As DataRow In dt.Rows

                    Dim strMRP As Decimal
                    ' DBNull prints as an empty string, so an item with no stored prices is saved
                    ' with mrp, rate1, rate2 and rate3 all 0 rather than skipped.
                    If item("mrp").ToString.Trim = "" Then
                        strMRP = 0
                    Else
                        strMRP = item("mrp")
                    End If
                    Dim strRate1 As Decimal
                    If item("rate1").ToString.Trim = "" Then
                        strRate1 = 0
                    Else
                        strRate1 = item("rate1")
                    End If
                    Dim strRate2 As Decimal
                    If item("rate2").ToString.Trim = "" Then
                        strRate2 = 0
                    Else
                        strRate2 = item("rate2")
                    End If
                    Dim strRate3 As Decimal
                    If item("rate3").ToString.Trim = "" Then
                        strRate3 = 0
                    Else
                        strRate3 = item("rate3")
                    End If
                    ' Values follow the order of sColumnNames, e.g. ItemID 25 with mrp 10 and no
                    ' rates gives 25,10,0,0,0.
                    sColumnValues = item("ItemID").ToString.Trim & "," & strMRP.ToString.Trim & "," & strRate1.ToString.Trim & "," & strRate2.ToString.Trim & "," & strRate3.ToString.Trim

                    DataMaster.oSQL.Run.DeleteCommand(tableName, oLIB.GetExpr("ItemID", CInt(item("ItemID")), eDataType.Numeric), eConnString.Bussiness)
                    DataMaster.oSQL.Run.InsertCommand(tableName, sColumnNames, sColumnValues, eConnString.Bussiness)
                Next
            End If
            ' An exception on any row stops the loop and skips this message, while rows already
            ' written stay saved.
            MessageBox.Show("Completed Successfully")
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
