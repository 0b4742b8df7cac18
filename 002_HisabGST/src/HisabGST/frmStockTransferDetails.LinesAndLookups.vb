' Edits the outward item lines of one journal: the user picks an item and its stock batch, the
' form fills in rates, tax, bin and unit, and the amounts are recomputed before the values are
' copied into fields for saving. Three binding sources carry the data. obs holds the journal's
' line records walked by RecNavigator1, obs1 holds the ItemsList row of the current item, and
' obsItemledger holds inward ledger rows for the chosen batch. cboItem_Validated fills obs1 and
' obsItemledger, and tagItems and fillvalue then read their current rows, so an item must be
' validated before fillvalue runs.
Imports HisabSys
Imports System.ComponentModel

Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports CrystalDecisions.CrystalReports.Engine


Namespace HisabGST
Partial Public Class frmStockTransferDetails
    Inherits oFormBase

    ''' <summary>
    ''' Asks for confirmation first; answering No sets e.Cancel so the delete is abandoned. Either
    ''' way the grid is reloaded afterwards.
    ''' </summary>
    Private Sub oAEM1_OnDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try
            Msg.FontSize = 12
            Msg.FillColor = Color.FromArgb(214, 227, 250)
            If Msg.Show("Want to delete this record ?", "Items", btn:=Msg.eMsgBtns.YesNo, icon:=Msg.eMsgIcon.Question, _
                                       defaBtn:=Msg.eMsgBtnDefault.Button1) = HisabSys.eYesNoANS.yes Then
                ' The delete is filtered on the JournalhGUID of obs's current record, not on hID,
                ' so it covers every ItemTran row sharing that value.
                oSQL.Run.DeleteCommand("ItemTran", oLIB.GetExpr("JournalhGUID", obs.Current("JournalhGUID").ToString()))
            Else
                e.Cancel = True
            End If

            ' The grid lists only outward rows (dr_side=0) of this journal, ordered by hID; the
            ' hID column is what CellClick and GoRow use to move the navigator.
            DataGridView1.DataSource = oSQL.openQuery("select nm as 'Name', totQty as 'Qty', netAmt as 'Amount',hID from ItemLedgerForSalePurchaseGrid WHERE dr_side=0 AND journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID")
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the selected item's tax, bin, conversion ratio and sale unit from obs1's current row
    ''' into the module fields and combos. obs1 must already hold that item's row, which
    ''' cboItem_Validated loads just before calling this.
    ''' </summary>
    Private Sub tagItems()
        Try
            lsItemGUID = cboItem.SelectedValue
            lsTaxGUID = obs1.Current("taxGUID")
            cboTaxPercent.SelectedValue = lsTaxGUID
            lnTaxPercent = obs1.Current("TaxPercent")
            lsBinGUID = obs1.Current("BinGUID")
            cboBin.SelectedValue = lsBinGUID
            lnConversionRatio = obs1.Current("ConversionRatio")
            lsSaleUnitGUID = obs1.Current("SaleUnitGUID")
            lblUnit.Text = obs1.Current("SaleUnit")
            txtTaxPercent.Text = cboTaxPercent.Text.ToString
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes line amounts with no tax. Bill amount and net amount are both quantity times bill
    ''' rate, e.g. 10 × 25.50 = 255. Taxable amount and tax amount are forced to 0, and both net
    ''' rates equal the bill rate.
    ''' </summary>
    Private Sub koto()
        Try

            txtBillAmount.Text = txtTotSaleQty.Value * txtBillRate.Value


            TxtTaxableAmt.Text = 0
            txtNetRate.Text = txtBillRate.Value

            txtTaxAmt.Text = 0
            txtNetAmt.Text = txtTotSaleQty.Value * txtBillRate.Value
            TxtNetTradeRate.Text = txtBillRate.Value

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Pressing N turns a tax-inclusive rate into a tax-exclusive one: rate × 100 / (100 + tax%).
    ''' For example, 118 at 18% becomes 11800 / 118 = 100. koto is then called so the amounts use
    ''' the converted rate.
    ''' </summary>
    Private Sub txtBillRate_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBillRate.KeyDown
        Try
            If e.KeyCode = Keys.N Then
                txtSplDiscAmt.Focus()

                txtBillRate.Text = (txtBillRate.Value * 100) / (100 + txtTaxPercent.Value)
                koto()


            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' One handler for quantity, rate and special discount, so any change in them refreshes the
    ''' amounts through koto.
    ''' </summary>
    Private Sub txtQty_Validated(sender As Object, e As EventArgs) Handles txtSplDiscAmt.Validated, txtBillRate.Validated, txtTotSaleQty.Validated
        koto()
    End Sub


    ''' <summary>
    ''' Runs after each move of RecNavigator1 and reloads obs1 for the item of the new current line.
    ''' The bill amount comes from the stored TotSaleQty × billRate, not from koto.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation_1(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then

                obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE itemGUID = " & oLIB.Strings.ToSave(obs.Current("itemGUID").ToString()))
                lblUnit.Text = obs1.Current("SaleUnit")
                txtTaxPercent.Text = cboTaxPercent.Text.ToString
                txtPurchaseRate.Text = obs.Current("prate")
                txtBillAmount.Text = obs.Current("TotSaleQty") * obs.Current("billRate")
                ' The grid selection follows the navigator only outside edit mode.
                If oAEM1.editmode = False Then DataGridView1.GoRow("hID", RecNavigator1.IdCur)
            Else
                ' With no lines, obs1 is bound to a query that returns no rows, so it keeps its
                ' columns but has no current row, and the displayed values are zeroed.
                obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0")
                txtBillAmount.Text = 0
                txtPurchaseRate.Text = 0
                txtTaxPercent.Text = 0
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when an item is actually selected. The batch comes from oLookList1, and inward
    ''' rows (dr_side=1) for that batch are loaded newest first, so obsItemledger.Current is the
    ''' latest inward entry.
    ''' </summary>
    Private Sub cboItem_Validated(sender As Object, e As EventArgs) Handles cboItem.Validated
        Try

            If cboItem.SelectedIndex > -1 Then

                obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE itemGUID = " & oLIB.Strings.ToSave(cboItem.SelectedValue).ToString())

                Call tagItems()

                Dim mybatch As String = ""

                mybatch = oLookList1.lookList_Batch(obs1.Current("itemGUID"), "stock")

                obsItemledger.DataSource = oSQL.openQuery("SELECT * FROM ItemLedgerForSalePurchaseGrid WHERE dr_side =1 AND BATCH=" & oLIB.Strings.ToSave(mybatch) & " AND itemGUID = " & oLIB.Strings.ToSave(cboItem.SelectedValue).ToString() & " ORDER BY journal_dt DESC")

                ' Any non-zero count counts as True here. A blank batch is shown as "." instead of
                ' being left empty.
                If obsItemledger.Count Then

                    If Len(mybatch) > 0 Then
                        txtBatch.Text = mybatch
                        txtMyBatch.Text = mybatch
                        ' The quantity defaults to the batch's saleQty in BatchStock, and the
                        ' rates and expiry come from the latest inward entry.
                        txtTotSaleQty.Text = oSQL.Run.GetValue("SELECT saleQty FROM BatchStock WHERE itemGUID = " & oLIB.Strings.ToSave(cboItem.SelectedValue).ToString() & " AND batch = " & oLIB.Strings.ToSave(mybatch))

                        txtBillRate.Text = obsItemledger.Current("TradeRate")
                        txtMrpAll.Text = obsItemledger.Current("mrpall")
                        txtPurchaseRate.Text = obsItemledger.Current("prate")
                        ' A null expiry date in the ledger is shown as oLIB.Dates.DateNull.
                        dtExpDt.Value = IIf(IsDBNull(obsItemledger.Current("expdt")), oLIB.Dates.DateNull, obsItemledger.Current("expdt"))
                    Else
                        txtBatch.Text = "."
                    End If

                End If
                txtTotSaleQty.Focus()

            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The item GUID is taken only when obs has lines. It is used afterwards to reselect the same
    ''' item in the reloaded list.
    ''' </summary>
    Private Sub lblItem_DoubleClick(sender As Object, e As EventArgs) Handles lblItem.DoubleClick

        Dim lnItemGUID As String = ""

        If obs.Count > 0 Then
            lnItemGUID = CStr(cboItem.SelectedValue)
        Else
            lnItemGUID = ""
        End If
        Try
            ' Only ItemScreen 1 opens the item editor, preloaded with obs1's hID when an item is
            ' set. Case 0 opens nothing, but the list is still reloaded below.
            Select Case HisabGST.oOPTION1.ItemScreen
                Case 0
                Case 1
                    Dim fitem As New frmItems1
                    If lnItemGUID <> "" Then fitem.myItemid = obs1.Current("hID")
                    fitem.ShowDialog()
                    fitem.Dispose()
                    fitem = Nothing
            End Select
            ' The item list is reloaded so edits made in the dialog appear; the previous selection
            ' is restored by GUID, or cleared when there was none.
            cboItem.DataSource = oSQL.openQuery("select nm,itemGUID from ItemsList ORDER BY nm")
            If lnItemGUID = "" Then
                cboItem.SelectedIndex = -1
            Else
                cboItem.SelectedValue = lnItemGUID
            End If
            Me.Refresh()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        Try
            ' RowIndex -1 is the header row, which has no line behind it.
            If e.RowIndex = -1 Then
                Exit Sub
            End If
            Dim myID As Object = DataGridView1.CurrentRow.Cells("hID").Value
            If myID > 0 Then
                With RecNavigator1
                    .GotoID(myID)
                End With
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the form's values into the module fields used to save the line. It reads obs1 and
    ''' obsItemledger's current rows, so a validated item and batch must be in place.
    ''' </summary>
    Private Sub fillvalue()
        Try

            lsJournalhGUID = _myJHguid

            lsjournalGUID = _myHguid

            lsItemGUID = cboItem.SelectedValue.ToString
            lsbarcodeID = ""
            lsbatch = txtBatch.Text.ToString
            lsmybatch = txtMyBatch.Text.ToString
            If dtExpDt.IsEmpty Then
                ldexpdt = SqlTypes.SqlDateTime.Null
            Else : ldexpdt = dtExpDt.Value.ToLongDateString
            End If

            lnTotSaleQty = txtTotSaleQty.Value
            ' The quantity is divided by the item's conversion ratio to get lnqty, e.g. 24 / 12 =
            ' 2. The free quantity is 0, so the total equals lnqty.
            lnqty = lnTotSaleQty / lnConversionRatio
            lnfreeqty = 0
            lntotqty = lnqty

            lsSaleUnitGUID = obs1.Current("SaleUnitGUID")

            lnbillqty = lnTotSaleQty
            lsbillUnitGuid = obs1.Current("SaleUnitGUID")

            lnbillRate = txtBillRate.Value
            lnTaxRate = txtBillRate.Value
            lnprate = txtPurchaseRate.Value
            lnmrpall = txtMrpAll.Value
            ' mrpbeforetax is looked up from the existing itemtran row with the same referance,
            ' not entered on the form.
            lnmrpbeforetax = oSQL.Run.GetValue("SELECT mrpbeforetax FROM itemtran WHERE referance = " & oLIB.Strings.ToSave(myReferance.ToString))

            lnidiscPercent = obsItemledger.Current("idiscPercent")
            lnTradeDiscPercent = obsItemledger.Current("TradeDiscPercent")
            lnSplDiscAmt = txtSplDiscAmt.Value
            lsTaxGUID = cboTaxPercent.SelectedValue.ToString
            lnTaxAfterDisc = oOPTION1.TaxAfterDiscPurchase
            lnTaxonFree = oOPTION1.TaxonFreePurchase
            lnTaxPercent = Val(cboTaxPercent.Text)
            lnTaxAmt = txtTaxAmt.Value
            lncst_rt = 0
            lnExcise = 0

            EDamt = obsItemledger.Current("EDamt")
            lnTaxSuff = 0
            lnTradeRate = obsItemledger.Current("TradeRate")
            lnNetRate = txtNetRate.Value
            lnPrevRate = 0
            lnNetAmt = txtNetAmt.Value

            ' SaleTaxType 0 takes gross as net minus tax, and type 1 takes net as it stands. Any
            ' other value leaves lngross_amt unchanged.
            If oOPTION1.SaleTaxType = 0 Then lngross_amt = txtNetAmt.Value - txtTaxAmt.Value Else If oOPTION1.SaleTaxType = 1 Then lngross_amt = txtNetAmt.Value
            ' The net trade rate is gross divided by quantity, e.g. 500 / 20 = 25.
            If HisabGST.oOPTION1.SaleTaxType = 0 And lngross_amt > 0 And lnTotSaleQty > 0 Then
                TxtNetTradeRate.Text = lngross_amt / lnTotSaleQty
            ElseIf HisabGST.oOPTION1.SaleTaxType = 1 And txtNetAmt.Value > 0 And lngross_amt > 0 Then
                TxtNetTradeRate.Text = txtNetAmt.Value / (lnTotSaleQty)
            End If
            lsBinGUID = cboBin.SelectedValue.ToString
            ' dr_side 0 marks the line as outward, matching the grid filter in OnDel.
            lnDr_side = 0
            lncreate_user = oLIB.update_by


        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the tax GUID, percent and display box in step with the combo, then refreshes the
    ''' amounts.
    ''' </summary>
    Private Sub cboTaxPercent_Validated(sender As Object, e As EventArgs) Handles cboTaxPercent.Validated
        Try
            lsTaxGUID = cboTaxPercent.SelectedValue
            lnTaxPercent = Val(cboTaxPercent.Text)
            txtTaxPercent.Text = cboTaxPercent.Text.ToString

            koto()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub ShowDgvPreviousPurchase(ByVal tmpItemGUID As String, ByVal Batch As String)
        Try
            ' Loads the five most recent inward entries of this item and batch. btnOpenDetails is
            ' shown because it opens the journal of the selected row.
            obsPreviousPurchase.DataSource = oSQL.openQuery("SELECT TOP(5) journal_dt,Party,voucher_id,RTRIM(batch) AS Batch,prate,mrpall,TradeRate,journalGUID FROM CurrentItemTran WHERE dr_side=1 AND ItemGUID = " & oLIB.Strings.ToSave(tmpItemGUID) & " AND batch = " & oLIB.Strings.ToSave(Batch) & " ORDER BY journal_dt DESC")
            dgvPreviousPurchase.DataSource = obsPreviousPurchase
            btnOpenDetails.Visible = True
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub


    Private Sub btnPurchase_Click(sender As Object, e As EventArgs) Handles btnPurchase.Click

    End Sub


    ''' <summary>
    ''' Loads obs1 for the first line once the form is visible. CloseWaitForm sits outside the Try,
    ''' so the wait form closes even if that load fails.
    ''' </summary>
    Private Sub frmStockTransferDetails_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try


            If obs.Count > 0 Then
                obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE itemGUID = " & oLIB.Strings.ToSave(obs.Current("itemGUID").ToString()))
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
        SplashScreenManager1.CloseWaitForm()
    End Sub


    Private Sub btnOpenDetails_Click(sender As Object, e As EventArgs) Handles btnOpenDetails.Click
        Try

            ' Opens the journal of the selected previous purchase in a modal view, only when a row
            ' exists.
            If obsPreviousPurchase.Count > 0 Then
                Dim dia As New frmPurTranRetailView()
                dia.myHguid = obsPreviousPurchase.Current("journalGUID").ToString()
                dia.ShowDialog()
                dia.Dispose()
            End If


        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Any add is refused unless the user's role has AddSales.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeAdd
        If LocalUsrRole.AddSales = False Then
            MessageBox.Show("You are not authorised to add sales")
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Shows the stock item picker modally and returns the chosen item at index 0 and its quantity
    ''' at index 1. If the dialog fails, the list comes back empty.
    ''' </summary>
    Private Function ShowItemListArray() As ArrayList
        Dim arrOut As New ArrayList
        Try
            Dim frm As New frmItemListsStockGrid
            frm.ShowDialog()
            frm.Dispose()
            arrOut.Add(frm.myChoice)
            arrOut.Add(frm.myChoiceQty)
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
        Return arrOut
    End Function
End Class
End Namespace
