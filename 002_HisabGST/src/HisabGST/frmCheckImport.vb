' Lists the items of ItemsList with their HSN, tax percent and manufacturer, narrowed to one tax
' rate picked in cboTax. Load fills the combo with "All" and then each distinct rate. It then
' selects the first entry, which raises SelectedIndexChanged, and that handler loads the grid.
Imports HisabSys.DataMaster

Namespace HisabGST
''' <summary>
''' Taxwise Items: the items of the open company with their HSN and tax rate, for one chosen rate
''' or for all.
''' </summary>
Public Class frmCheckImport

    Private Sub frmCheckImport_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            cboTax.Items.Add("All")
            ' Each rate is shown with two decimals, so a stored 18 appears as "18.00".
            For Each r As DataRow In oSQL.openQuery("SELECT DISTINCT TaxPercent FROM ItemsList ORDER BY TaxPercent", eConnString.BussinessOrData, -100).Rows
                cboTax.Items.Add(CDec(r("TaxPercent")).ToString("0.00"))
            Next
            ' This is the first grid load: changing the index from -1 to 0 fires
            ' cboTax_SelectedIndexChanged.
            cboTax.SelectedIndex = 0
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub cboTax_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTax.SelectedIndexChanged
        Try
            ' The full table is re-read on every change of rate and narrowed only through its
            ' DefaultView.
            Dim tbl As DataTable = oSQL.openQuery("SELECT nm AS Item, hsn AS HSN, TaxPercent AS [Tax %], MfgBy AS Manufacturer FROM ItemsList ORDER BY TaxPercent, nm", eConnString.BussinessOrData, -100)
            ' Index 0 is "All", which leaves the view unfiltered.
            If cboTax.SelectedIndex > 0 Then
                ' The rate is written with the invariant culture so the filter expression always
                ' uses a dot, e.g. "18.00" becomes [Tax %] = 18.00.
                tbl.DefaultView.RowFilter = "[Tax %] = " & CDec(cboTax.Text).ToString(Globalization.CultureInfo.InvariantCulture)
            End If
            DataGridView1.DataSource = tbl.DefaultView
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
End Class
End Namespace
