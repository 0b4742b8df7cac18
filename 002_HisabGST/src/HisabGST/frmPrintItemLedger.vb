Imports DevExpress.XtraGrid
Imports DevExpress.XtraReports
Imports DevExpress.XtraReports.UI
Imports HisabSys
Namespace HisabGST
Public Class frmPrintItemLedger

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    Dim obs As New BindingSource

    Private Sub frmPrintItemLedger_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            Me.CancelButton = btnExit
            obs.DataSource = oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemListMfgStock WHERE SignedSaleQty>0 ORDER BY nm")
            GridControl1.DataSource = obs
            GridControl1.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub GridControl1_DoubleClick(sender As Object, e As EventArgs) Handles GridControl1.DoubleClick, btnPrint.Click
        Try
            Dim dtFrom As Date, dtTo As Date
            HisabSys.ZENVAREX.DialogTo.Periodx(dtFrom, dtTo, HisabSys.ePeriodSpan.DefaultToDefault, HisabSys.eSpanRestrict.NoRestrict, True, True)
            Dim shOpeningQty As Decimal
            Dim val As Object = oSQL.Run.GetValue("SELECT SUM(prodval) FROM ItemLedgerForValidGoods WHERE itemID = " + obs.Current("hID").ToString + " AND journal_dt < " + oLIB.Dates.ToSaveSql(dtFrom))
            If Not val Is Nothing Then
                If val.ToString.Length > 0 Then shOpeningQty = CDec(val)
            End If
            Dim val1 As Object = oSQL.Run.GetValue("SELECT SUM(SignedSaleQty) FROM ItemLedgerForValidGoods WHERE itemID = " + obs.Current("hID").ToString + " AND journal_dt < " + oLIB.Dates.ToSaveSql(dtFrom))
            Dim shOpeningLqty As Decimal
            If Not val1 Is Nothing Then
                If val1.ToString.Length > 0 Then shOpeningLqty = CDec(val1)
            End If

            Dim args As New ArrayList
            args.Add(dtFrom)
            args.Add(dtTo)
            args.Add(shOpeningQty)
            args.Add(shOpeningLqty)
            Dim nAtt As New sCrystalAttribs : nAtt.SetDefault()
            nAtt.WinTitle = "VALID ITEMS LEDGER"
            nAtt.DisplayGroupTree = False
            nAtt.ShowGroupTreeButton = False
            HisabSAP.Reports.Preview("ReportItemsLedgerValidStock.rpt", nAtt, "{ItemLedgerForValidGoods.itemID} = " + obs.Current("hID").ToString + " AND {ItemLedgerForValidGoods.journal_dt} >= DateTime(" + oLIB.Dates.ToSaveSql(dtFrom) + ") AND {ItemLedgerForValidGoods.journal_dt} <= DateTime(" + oLIB.Dates.ToSaveSql(dtTo) + ")", args)
            Me.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub GridControl1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles GridControl1.KeyPress
        Try
            If e.KeyChar = Chr(13) Then
                btnPrint.PerformClick()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub ChkBox1_CheckedChanged(sender As Object, e As EventArgs) Handles ChkBox1.CheckedChanged
        Try
            If ChkBox1.Checked = True Then
                obs.DataSource = oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemListMfgStock ORDER BY nm")
            Else
                obs.DataSource = oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemListMfgStock WHERE SignedSaleQty>0 ORDER BY nm")
            End If
            GridControl1.DataSource = obs
            GridControl1.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim shSrc As String = ""
        If Len(TxtBox1.Text.Trim) > 0 And Len(TxtBox2.Text.Trim) > 0 Then
            shSrc = "where nm like '%" + TxtBox1.Text.Trim.Replace("'", "''") + "%' AND nm like '%" + TxtBox2.Text.Trim.Replace("'", "''") + "%'"
        ElseIf Len(TxtBox1.Text.Trim) > 0 And Len(TxtBox2.Text.Trim) = 0 Then
            shSrc = "where nm like '%" + TxtBox1.Text.Trim.Replace("'", "''") + "%'"
        ElseIf Len(TxtBox1.Text.Trim) = 0 And Len(TxtBox2.Text.Trim) > 0 Then
            shSrc = "where nm like '%" + TxtBox2.Text.Trim.Replace("'", "''") + "%'"
        Else
            shSrc = ""
        End If
        If Len(shSrc) > 0 Then
            If ChkBox1.Checked = True Then
                obs.DataSource = oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemListMfgStock " + shSrc + " ORDER BY nm")
            Else
                obs.DataSource = oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemListMfgStock " + shSrc + " and SignedSaleQty>0 ORDER BY nm")
            End If
        Else
            If ChkBox1.Checked = True Then
                obs.DataSource = oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemListMfgStock ORDER BY nm")
            Else
                obs.DataSource = oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemListMfgStock WHERE SignedSaleQty>0 ORDER BY nm")
            End If
        End If
        If obs.Count > 0 Then
            TxtBox1.Text = ""
            TxtBox2.Text = ""
            GridControl1.DataSource = obs
            GridControl1.Focus()
        Else
            MessageBox.Show("No item having stock available")
            GridControl1.DataSource = oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemListMfgStock where 1=0 ORDER BY nm")
            TxtBox1.Focus()
        End If

    End Sub

    Private Sub Label1_DoubleClick(sender As Object, e As EventArgs) Handles Label1.DoubleClick
        GridControl1.ShowRibbonPrintPreview()
    End Sub
End Class
End Namespace
