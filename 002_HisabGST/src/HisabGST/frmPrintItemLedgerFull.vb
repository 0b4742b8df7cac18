' Lists items from ItemListMfgStockAll in a grid and prints an item ledger report for the one the
' user picks. All loading paths share one BindingSource. By default only rows with SignedSaleQty
' above zero are shown; a name search and a checkbox change that. Printing asks for a period,
' works out opening value and quantity from ItemLedger entries dated before the period, and
' previews ReportItemsLedger.rpt for that item and period with those figures as parameters.
Imports HisabSys

Namespace HisabGST
Public Class frmPrintItemLedgerFull
    ''' <summary>
    ''' Shared by the load, search and checkbox handlers; printing reads the selected row's hID
    ''' through obs.Current, so each query bound here must return hID.
    ''' </summary>
    Dim obs As New BindingSource
    Private Sub frmPrintItemLedgerFull_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Lets Escape close the form through btnExit.
            CancelButton = btnExit
            obs.DataSource = DataMaster.oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemListMfgStockAll WHERE SignedSaleQty>0 ORDER BY nm", eConnString.BussinessOrData, -100)
            With GridControl1
                .DataSource = obs
            End With
            GridControl1.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Also reached by pressing Enter in the grid, through btnPrint.PerformClick.
    ''' </summary>
    Private Sub GridControl1_DoubleClick(sender As Object, e As EventArgs) Handles btnPrint.Click, GridControl1.DoubleClick
        Try
            Dim dtFrom As Date, dtTo As Date
            Dim oTotALedger As Object
            Dim oTotALedgerNumQty As Decimal
            ' Periodx fills dtFrom and dtTo by reference; both feed the opening-balance queries
            ' and the report's date filter.
            ZENVAREX.DialogTo.Periodx(dtFrom, dtTo, ePeriodSpan.DefaultToDefault, eSpanRestrict.NoRestrict, True, True)
            ' Opening value is the sum of prodval strictly before dtFrom, while the report covers
            ' dtFrom onward. SUM yields NULL when no rows match, and a DBNull's ToString is empty,
            ' so the checks leave the total at zero.
            oTotALedger = DataMaster.oSQL.Run.GetValue("SELECT SUM(prodval) FROM ItemLedger WHERE itemID = " + obs.Current("hID").ToString + " AND journal_dt < " & oLIB.Dates.ToSaveSql(dtFrom))
            If Not oTotALedger Is Nothing Then
                If oTotALedger.ToString.Length > 0 Then
                    oTotALedgerNumQty = CDec(oTotALedger)
                End If
            End If
            Dim oTotALedgerNumQtyy As Decimal
            ' Same opening calculation for quantity, using SignedSaleQty with the same
            ' before-dtFrom cutoff.
            Dim oTotALedgerQtyy As Object = DataMaster.oSQL.Run.GetValue("SELECT SUM(SignedSaleQty) FROM ItemLedger WHERE itemID = " + obs.Current("hID").ToString + " AND journal_dt < " & oLIB.Dates.ToSaveSql(dtFrom))
            If Not oTotALedgerQtyy Is Nothing Then
                If oTotALedgerQtyy.ToString.Length > 0 Then
                    oTotALedgerNumQtyy = CDec(oTotALedgerQtyy)
                End If
            End If

            ' The list is positional, so keep the order shown by the index comments.
            Dim LST_Prms As New ArrayList
            LST_Prms.Add(dtFrom) '0
            LST_Prms.Add(dtTo) '1
            LST_Prms.Add(oTotALedgerNumQty) '2
            LST_Prms.Add(oTotALedgerNumQtyy) '3
            'NOTE:  set attributes
            Dim Attribs As New sCrystalAttribs
            Attribs.SetDefault()
            Attribs.WinTitle = "ITEMS LEDGER"
            Attribs.DisplayGroupTree = False
            Attribs.ShowGroupTreeButton = False
            ' The selection formula limits the report to the current item and the inclusive range
            ' dtFrom to dtTo.
            HisabSAP.Reports.Preview("ReportItemsLedger.rpt", Attribs, "{ItemLedger.itemID} = " + obs.Current("hID").ToString + " AND {ItemLedger.journal_dt} >= DateTime(" & oLIB.Dates.ToSaveSql(dtFrom) & ") AND {ItemLedger.journal_dt} <= DateTime(" & oLIB.Dates.ToSaveSql(dtTo) & ")", LST_Prms, Nothing)
            Me.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    Private Sub GridControl1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles GridControl1.KeyPress
        Try
            If e.KeyChar = ChrW(Keys.Enter) Then
                btnPrint.PerformClick()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim Str As String = ""


        ' With both boxes filled, a name must contain both fragments. With only one filled, only
        ' that fragment is used. Doubling quotes keeps input literal, so a'b becomes a''b.
        If Len(TxtBox1.Text.Trim) > 0 And Len(TxtBox2.Text.Trim) > 0 Then
            Str = "where nm like '%" + TxtBox1.Text.Trim.Replace("'", "''") + "%'" + " AND nm like '%" + TxtBox2.Text.Trim.Replace("'", "''") + "%'"
        ElseIf Len(TxtBox1.Text.Trim) > 0 And Len(TxtBox2.Text.Trim) = 0 Then
            Str = "where nm like '%" + TxtBox1.Text.Trim.Replace("'", "''") + "%'"
        ElseIf Len(TxtBox1.Text.Trim) = 0 And Len(TxtBox2.Text.Trim) > 0 Then
            Str = "where nm like '%" + TxtBox2.Text.Trim.Replace("'", "''") + "%'"
        Else
            Str = ""
        End If

        ' ChkBox1 checked shows every matching item. Unchecked also requires SignedSaleQty>0,
        ' joined with "and" because Str already opens the where clause.
        If Len(Str) > 0 Then
            If ChkBox1.Checked Then
                obs.DataSource = DataMaster.oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemListMfgStockAll " + Str + " ORDER BY nm", eConnString.BussinessOrData, -100)
            Else
                obs.DataSource = DataMaster.oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemListMfgStockAll " + Str + " and SignedSaleQty>0 ORDER BY nm", eConnString.BussinessOrData, -100)
            End If
        Else
            If ChkBox1.Checked Then
                obs.DataSource = DataMaster.oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemListMfgStockAll ORDER BY nm", eConnString.BussinessOrData, -100)
            Else
                obs.DataSource = DataMaster.oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemListMfgStockAll WHERE SignedSaleQty>0 ORDER BY nm", eConnString.BussinessOrData, -100)
            End If
        End If


        ' On a hit the search boxes are cleared. On no hit the grid is bound to an always-empty
        ' query so it keeps its columns, and focus returns to the first box.
        If obs.Count > 0 Then
            TxtBox1.Text = ""
            TxtBox2.Text = ""
            With GridControl1
                .DataSource = obs
            End With
            GridControl1.Focus()
        Else
            MessageBox.Show("No item having stock available")
            With GridControl1
                .DataSource = DataMaster.oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemListMfgStockAll where 1=0 ORDER BY nm", eConnString.BussinessOrData, -100)
            End With
            TxtBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Reloads without any name filter, so a previous search result is replaced.
    ''' </summary>
    Private Sub ChkBox1_CheckedChanged(sender As Object, e As EventArgs) Handles ChkBox1.CheckedChanged
        Try
            If ChkBox1.Checked Then
                obs.DataSource = DataMaster.oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemListMfgStockAll ORDER BY nm", eConnString.BussinessOrData, -100)
            Else
                obs.DataSource = DataMaster.oSQL.openQuery("select nm,mfg,SignedSaleQty,hID from ItemListMfgStockAll WHERE SignedSaleQty>0 ORDER BY nm", eConnString.BussinessOrData, -100)
            End If
            With GridControl1
                .DataSource = obs
            End With
            GridControl1.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub Label1_DoubleClick(sender As Object, e As EventArgs) Handles Label1.DoubleClick
        ' Opens the grid's own print preview of whatever rows it currently shows.
        GridControl1.ShowRibbonPrintPreview()
    End Sub
End Class
End Namespace
