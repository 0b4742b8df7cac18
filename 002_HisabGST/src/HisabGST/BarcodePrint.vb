' Lists the active items by name in a grid and keeps the barcode control's text set to the
' selected row's hID. Print saves the control's image as a PNG under the home photos folder and
' passes that file's path as the only report parameter to HisabSAP.Reports.Preview, which opens
' Barcode.rpt in a viewer titled Barcode with the group tree hidden.
Imports HisabSys
Imports HisabSys.DataMaster

Namespace HisabGST
''' <summary>
''' Print Barcode: pick an item; its Code 128 label (the item's hID, as on the item master) is
''' previewed through Barcode.rpt, the same label the item master prints on a right click.
''' </summary>
Public Class BarcodePrint

    Private Sub BarcodePrint_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Only rows whose is_inactive is 'False' are listed; the hID column is fetched so that
            ' SelectionChanged can read it by name.
            DataGridView1.DataSource = oSQL.openQuery("SELECT nm AS Item, packing AS Packing, hID FROM ItemsList WHERE is_inactive = 'False' ORDER BY nm", eConnString.BussinessOrData, -100)
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        ' With no current row the label is cleared, so Print has nothing to use and exits early.
        If DataGridView1.CurrentRow IsNot Nothing Then
            BarCodeControl1.Text = DataGridView1.CurrentRow.Cells("hID").Value.ToString
        Else
            BarCodeControl1.Text = ""
        End If
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Try
            If DataGridView1.CurrentRow Is Nothing Then Exit Sub
            Dim arrList As New ArrayList
            Dim strLogoFile As String = HisabSys.SystemData.Master.HisabHome & "photos\" & "zenlalor1.png"
            ' The report does not get the image itself, only the saved file's path, which Load
            ' sets as parameter field 0.
            BarCodeControl1.ExportToImage().Save(strLogoFile, System.Drawing.Imaging.ImageFormat.Png)
            arrList.Add(strLogoFile)
            Dim sAttrib As sCrystalAttribs
            ' SetDefault fills every field first, and then only the title and the two group tree
            ' flags are overridden.
            Call sAttrib.SetDefault()
            sAttrib.WinTitle = "Barcode"
            sAttrib.DisplayGroupTree = False
            sAttrib.ShowGroupTreeButton = False
            Call HisabSAP.Reports.Preview("Barcode.rpt", sAttrib, , arrList)
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
End Class
End Namespace
