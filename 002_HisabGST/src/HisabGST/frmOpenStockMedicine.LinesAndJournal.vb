' Handles the line-entry side of the opening-stock medicine form. It recalculates a stock line's
' amounts from the entered quantities, rates, discounts and taxes, keeps item details and the
' lines grid in step with record navigation, and keeps a pair of journal rows under
' JurOpenStockGUID. obs holds the current ItemTran line, and obs1 holds the matching ItemsList row
' that tagItems and koto read unit, tax and conversion values from. Validating an amount field
' reruns koto. Deleting a line reposts the journal totals and reloads the grid. AddToJournal
' writes the debit and credit rows that UpdateJournalFromItemTran later updates by their dr_side
' flag.
Imports HisabSys
Imports HisabSys.BusinessData
Imports HisabGST.HisabError

Namespace HisabGST
Partial Public Class frmOpenStockMedicine
    Inherits oFormBase

    Private Sub oAEM1_OnDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try
            Msg.FontSize = 12
            Msg.FillColor = Color.FromArgb(214, 227, 250)
            ' On Yes the ItemTran row whose hID matches the current line is deleted. Any other
            ' answer sets e.Cancel so the delete is called off.
            If Msg.Show("Want to delete this record ?", "Items", Msg.eMsgBtns.OkCancel, Msg.eMsgIcon.Question, Msg.eMsgBtnDefault.Button1) = eYesNoANS.Yes Then
                DataMaster.oSQL.Run.DeleteCommand("ItemTran", oLIB.GetExpr("hID", obs.Current("hID").ToString, eDataType.Numeric), eConnString.BussinessOrData)
            Else
                e.Cancel = True
            End If
            ' Reposts the journal amounts from the ItemTran lines that are left, before the grid
            ' is reloaded.
            UpdateJournalFromItemTran()
            ' The button caption carries the filter state. When it reads "Remove Filter" a filter
            ' is on, so the reload is narrowed to the current line's item. Otherwise every line of
            ' this opening-stock journal is listed.
            If btnFilter.Text = "Remove Filter" Then
                DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedger WHERE journalGUID = " & JurOpenStockGUID.ToSave & " AND itemID = " & obs.Current("itemID").ToString, eConnString.BussinessOrData, -100)
            Else
                DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedger WHERE journalGUID = " & JurOpenStockGUID.ToSave, eConnString.BussinessOrData, -100)
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the item selected in obs1 into the entry fields. Batch entry is enabled only when
    ''' maintainBatch is non-zero, and lnItemID and lnConversionRatio keep the item's id and ratio.
    ''' </summary>
    Private Sub tagItems()
        Try
            If obs1.Current("maintainBatch") = 0 Then
                txtBatch.Enabled = False
            Else
                txtBatch.Enabled = True
            End If
            lnItemID = obs1.Current("hID")
            lnConversionRatio = obs1.Current("ConversionRatio")
            lblUnit.Text = obs1.Current("UnitSymbol")
            TxtTaxPercent.Text = obs1.Current("TaxPercent")
            cboTaxPercent.SelectedValue = obs1.Current("TaxID")
            txtNCCDpercent.Text = obs1.Current("nccd").ToString
            txtCessPercent.Text = obs1.Current("cess").ToString
            Dim valObj As Object
            ' AddlCess is read straight from items. The rate field is overwritten only when a
            ' value comes back and is positive, so a zero or missing rate leaves the field as it
            ' was.
            valObj = DataMaster.oSQL.Run.GetValue("SELECT AddlCess FROM items WHERE hID = " & obs1.Current("hID").ToString)
            If valObj IsNot Nothing Then
                If valObj > 0 Then
                    txtAddlCessRt.Text = valObj
                End If
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes every derived amount of the line, top to bottom. Each step reads text boxes
    ''' written by earlier steps, so the order matters. Discounts are held as negative numbers so
    ''' they can simply be added; a positive percentage is flipped to negative first. Example: qty
    ''' 10 at rate 50 gives bill 500, and an item discount of 10 becomes -10, giving -50.
    ''' </summary>
    Private Sub koto()
        Try
            TxtTaxPercent.Text = Val(cboTaxPercent.Text)
            ' Total quantity includes free goods, but the bill amount uses the paid quantity only.
            txtTotQty.Text = txtQty.Value + txtFree.Value
            txtBillAmount.Text = txtQty.Value * txtBillRate.Value
            'evaluate idiscAmt
            If txtIDiscPer.Value > 0 Then
                txtIDiscPer.Text = -1 * txtIDiscPer.Value
                txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value / 100)
            Else
                txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value / 100)
            End If
            'evaluate Discamt
            If oOPTION1.TradeDisAfterIdisPurchase = True Then
                If txtTDiscPer.Value > 0 Then
                    txtTDiscPer.Text = -1 * txtTDiscPer.Value
                    txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value) / 100)
                Else
                    txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value) / 100)
                End If
            Else
                If txtTDiscPer.Value > 0 Then
                    txtTDiscPer.Text = -1 * txtTDiscPer.Value
                    txtTdiscAmt.Text = (txtTDiscPer.Value * txtBillAmount.Value / 100)
                Else
                    txtTdiscAmt.Text = (txtTDiscPer.Value * txtBillAmount.Value / 100)
                End If
            End If

            ' The special discount is a plain amount, not a percentage. It is flipped to negative,
            ' and a negative entry is kept as it is.
            If txtSplDiscAmt.Value > 0 Then
                txtSplDiscAmt.Text = -1 * txtSplDiscAmt.Value
            ElseIf txtSplDiscAmt.Value = 0 Then
                txtSplDiscAmt.Text = 0
            End If

            'add iDisamt,tDisAmt & spldiscamt to get total
            txtTotDiscAmt.Text = txtIDiscAmt.Value + txtTdiscAmt.Value + txtSplDiscAmt.Value

            'evaluate Nccd
            If txtNCCDpercent.Value > 0 Then
                txtNCCDAmt.Text = (txtNCCDpercent.Value * txtBillAmount.Value / 100)
            ElseIf txtNCCDpercent.Value = 0 Then
                txtNCCDAmt.Text = 0
            End If
            'evaluate taxable & tax amount
            If oOPTION1.SaleTaxType = 0 Then
                If oOPTION1.TaxAfterDiscPurchase = True Then
                    If oOPTION1.TaxonFreePurchase = True Then
                        txtTaxableAmt.Text = (txtTotQty.Value * txtBillRate.Value) + txtTotDiscAmt.Value + txtNCCDAmt.Value + txtTaxSuff.Value
                    Else
                        txtTaxableAmt.Text = (txtQty.Value * txtBillRate.Value) + txtTotDiscAmt.Value + txtNCCDAmt.Value + txtTaxSuff.Value
                    End If
                Else
                    If oOPTION1.TaxonFreePurchase = True Then
                        txtTaxableAmt.Text = (txtTotQty.Value * txtBillRate.Value) + txtNCCDAmt.Value + txtTaxSuff.Value
                    Else
                        txtTaxableAmt.Text = (txtQty.Value * txtBillRate.Value) + txtNCCDAmt.Value + txtTaxSuff.Value
                    End If
                End If
                txtTaxAmt.Text = (txtTaxableAmt.Value * TxtTaxPercent.Value) * 0.01
            ElseIf oOPTION1.SaleTaxType = 1 Then
                If oOPTION1.TaxAfterDiscPurchase = True Then
                    If oOPTION1.TaxonFreePurchase = True Then
                        txtTaxableAmt.Text = (CDbl(txtMrpAll.Text) * txtTotQty.Value) + txtTotDiscAmt.Value + txtNCCDAmt.Value + txtTaxSuff.Value
                    Else
                        txtTaxableAmt.Text = (CDbl(txtMrpAll.Text) * txtQty.Value) + txtTotDiscAmt.Value + txtNCCDAmt.Value + txtTaxSuff.Value
                    End If
                Else
                    If oOPTION1.TaxonFreePurchase = True Then
                        txtTaxableAmt.Text = (CDbl(txtMrpAll.Text) * txtTotQty.Value)
                    Else
                        txtTaxableAmt.Text = (CDbl(txtMrpAll.Text) * txtQty.Value)
                    End If
                End If
                txtTaxAmt.Text = (txtTaxableAmt.Value * TxtTaxPercent.Value) * 0.01
            End If
            'evaluate cess
            If txtCessPercent.Value > 0 Then
                Dim p As Object = DataMaster.oSQL.Run.GetValue("SELECT YN1 FROM ItemDetails WHERE itemID = " &
                                                               obs1.Current("hID").ToString, eConnString.BussinessOrData)
                If p IsNot Nothing Then
                    If p = True Then
                        Dim mrpcess As Decimal = 0
                        If txtMrpAll.Value > 0 Then
                            mrpcess = txtMrpAll.Value / obs1.Current("ConversionRatio") * txtQty.Value
                            txtCessAmt.Text = (txtCessPercent.Value * mrpcess) * 0.01
                        End If

                    Else
                        txtCessAmt.Text = (txtCessPercent.Value * txtTaxableAmt.Value) * 0.01
                    End If
                Else
                    txtCessAmt.Text = (txtCessPercent.Value * txtTaxableAmt.Value) * 0.01
                End If
            ElseIf txtCessPercent.Value = 0 Then
                txtCessAmt.Text = 0
            End If
            ' SaleRateType 1 derives the per-base-unit trade rate from the bill rate, and 2
            ' derives it from the MRP. Example: rate 50 with ratio 10 gives 5.
            If oOPTION1.SaleRateType = 1 Then
                txtTradeRate.Text = txtBillRate.Value / obs1.Current("ConversionRatio")
            ElseIf oOPTION1.SaleRateType = 2 Then
                txtTradeRate.Text = txtMrpAll.Value / obs1.Current("ConversionRatio")
            End If

            If txtAddlCessRt.Value > 0 Then
                Dim vborNot As String = ""
                vborNot = DataMaster.oSQL.Run.GetValue("SELECT AddlCessOn FROM items WHERE hID= " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                ' The item's AddlCessOn text chooses the mode. "Per Main Unit" and "Per Alt Unit" charge a
                ' fixed amount per quantity (rate 2, qty 5 gives 10). Anything else is a
                ' percentage of the bill (2% of 1000 gives 20).
                If vborNot.ToString.Trim = "Per Main Unit" Or vborNot = "Per Alt Unit" Then
                    txtAddlCessAmt.Text = txtAddlCessRt.Value * txtQty.Value
                Else
                    txtAddlCessAmt.Text = (txtAddlCessRt.Value * txtBillAmount.Value) * 0.01
                End If

            End If

            ' The net amount adds the bill, tax, the negative discounts, both cesses, NCCD and the
            ' tax suffix.
            txtNetAmt.Text = txtBillAmount.Value + txtTaxAmt.Value + txtTotDiscAmt.Value + txtCessAmt.Value + txtNCCDAmt.Value + txtTaxSuff.Value + txtAddlCessAmt.Value
            'calc Netrate
            If txtNetAmt.Value > 0 And txtTotQty.Value > 0 Then
                txtNetRate.Text = txtNetAmt.Value / (txtTotQty.Value * obs1.Current("ConversionRatio"))
            Else
                txtNetRate.Text = 0
            End If
            ' The gross amount strips tax and both cesses back out of net. The purchase rate is
            ' then worked out per base unit in the same way as the net rate.
            txtGrossAmt.Text = txtNetAmt.Value - txtTaxAmt.Value - txtCessAmt.Value - txtAddlCessAmt.Value
            If txtGrossAmt.Value > 0 And txtTotQty.Value > 0 Then
                txtPrate.Text = txtGrossAmt.Value / (txtTotQty.Value * obs1.Current("ConversionRatio"))
            Else
                txtPrate.Text = 0
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Validating any of the listed inputs reruns the whole recalculation in koto.
    ''' </summary>
    Private Sub txtQty_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        txtQty.Validated, txtMrpAll.Validated, txtBillRate.Validated, txtSplDiscAmt.Validated, txtFree.Validated, txtTDiscPer.Validated, txtIDiscPer.Validated,
        txtTaxSuff.Validated, cboTaxPercent.Validated, txtCessPercent.Validated, txtNCCDpercent.Validated, txtAddlCessRt.Validated
        koto()
    End Sub

    ''' <summary>
    ''' After each move, obs1 is reloaded with the ItemsList row for the current line's itemID, so
    ''' that tagItems and koto read the right item.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(e As ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then
                obs1.DataSource = DataMaster.oSQL.openQuery("SELECT hID,nm,UnitSymbol,SaleUnit,ConversionRatio,TaxID,TaxPercent,nccd,cess,maintainBatch,SaleUnitID,PurchaseUnitID FROM ItemsList WHERE hID = " & obs.Current("itemID").ToString, -100)

                ' Only the bill amount and the discount amounts are recomputed here, from the
                ' stored qty and billRate; the rest of koto is not rerun.
                txtBillAmount.Text = obs.Current("qty") * obs.Current("billRate")

                ' Outside edit mode the grid selection follows the navigator's current id. During
                ' editing the selection is left where it is.
                If oAEM1.editmode = False Then
                    DataGridView1.GoRow("hID", RecNavigator1.IdCur)
                End If

                txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
                If oOPTION1.TradeDisAfterIdisPurchase = True Then
                    txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01
                Else
                    txtTdiscAmt.Text = (txtTDiscPer.Value * txtBillAmount.Value) * 0.01
                End If
                txtTotDiscAmt.Text = txtIDiscAmt.Value + txtTdiscAmt.Value + txtSplDiscAmt.Value

            Else
                ' WHERE 1 = 0 returns no rows but keeps the columns, so bound controls and the
                ' grid empty out without losing their layout.
                obs1.DataSource = DataMaster.oSQL.openQuery("SELECT hID,nm,UnitSymbol,SaleUnit,ConversionRatio,TaxID,TaxPercent,nccd,cess,maintainBatch,SaleUnitID,PurchaseUnitID FROM ItemsList WHERE 1 = 0", -100)
                'Clear the grid when no record is left
                DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt, hID from ItemLedger WHERE 1 = 0", eConnString.BussinessOrData, -100)
                txtBillAmount.Text = 0
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes two journal rows that share JurOpenStockGUID, dated on the company opening date and
    ''' numbered from the PurchaseBill voucher serial. The first has dr_side 1 with DrAccID 60 and
    ''' CrAccID 6, and the second swaps the accounts and has dr_side 0. Both start with dr_amt 0,
    ''' which UpdateJournalFromItemTran fills in later. Each value string must follow the column
    ''' order in sql.
    ''' </summary>
    Private Sub AddToJournal()
        Try
            Dim sql As String
            Dim AndCSQL1 As String
            Dim AndCSQL2 As String
            Dim Jur As String = "journal"
            sql = "journalGUID,journal_dt,voucher_no,voucher_id,DrAccID,dr_amt,CrAccID,journal_remarks,create_user,entryScreen,dr_side,EntryType,is_memo,isprinted"

            ' The voucher number comes from the VoucherSerial help row kept for PurchaseBill.
            Dim lnvoucherNo As Int32 = DataMaster.GenID.GetHelpRowID.Int(eDataBaseTyp.SQLServer, "VoucherSerial", "PurchaseBill", eConnString.BussinessOrData)
            Dim voucherid As String = "Opening Stock"

            AndCSQL1 = JurOpenStockGUID.ToSave & "," & Options.Company.OpeningDt.ToLongDateString.ToSaveSql & "," & lnvoucherNo.ToString & "," & voucherid.ToSave &
                       "," & 60.ToString & ",0," & 6.ToString & "," & "Opening Stock".ToSave & "," & update_by.ToSave &
                       "," & "OpenStock".ToSave & ",1," & "Opening Stock".ToSave & ",0,0"

            AndCSQL2 = JurOpenStockGUID.ToSave & "," & Options.Company.OpeningDt.ToLongDateString.ToSaveSql & "," & lnvoucherNo.ToString & "," & voucherid.ToSave &
                       "," & 6.ToString & ",0," & 60.ToString & "," & "Opening Stock".ToSave & "," & update_by.ToSave &
                       "," & "OpenStock".ToSave & ",0," & "Opening Stock".ToSave & ",0,0"

            DataMaster.oSQL.Run.InsertCommand(Jur, sql, AndCSQL1)
            DataMaster.oSQL.Run.InsertCommand(Jur, sql, AndCSQL2)

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub UpdateJournalFromItemTran()
        Try
            Dim DrUpdt As New sUpdateSQL
            Dim CrUpdt As New sUpdateSQL
            Dim SalRUpdt As New sUpdateSQL
            Dim PurURupdt As New sUpdateSQL

            ' A SUM over no matching rows gives DBNull, whose text is empty, so the amount falls
            ' back to 0.
            Dim NtAmt As Object = DataMaster.oSQL.Run.GetValue("SELECT SUM(gross_amt) FROM ItemTran WHERE journalGUID = " & JurOpenStockGUID.ToSave)
            Dim DrAmount As Decimal = 0
            If NtAmt.ToString.Length > 0 Then
                DrAmount = CDec(NtAmt)
            Else
                DrAmount = 0
            End If
            Dim TaxValObj As Object = DataMaster.oSQL.Run.GetValue("SELECT SUM(TaxAmt) FROM ItemTran WHERE journalGUID = " & JurOpenStockGUID.ToSave)
            Dim CrAmount As Decimal = 0
            If TaxValObj.ToString.Length > 0 Then
                CrAmount = CDec(TaxValObj)
            Else
                CrAmount = 0
            End If

            ' Each journal row is picked out by the dr_side flag that AddToJournal gave it. Both
            ' rows receive the summed gross amount in dr_amt.
            DrUpdt.TABLEc = "journal"
            DrUpdt.SETc = oLIB.GetExpr("dr_amt", DrAmount.ToString, eDataType.Numeric)
            DrUpdt.WHEREc = "journalGUID=" & JurOpenStockGUID.ToSave & " AND dr_side=1"

            CrUpdt.TABLEc = "journal"
            CrUpdt.SETc = oLIB.GetExpr("dr_amt", DrAmount.ToString, eDataType.Numeric)
            CrUpdt.WHEREc = "journalGUID=" & JurOpenStockGUID.ToSave & " AND dr_side=0"

            DataMaster.oSQL.Run.UpdateCommand(DrUpdt.GetSql, eConnString.BussinessOrData)
            DataMaster.oSQL.Run.UpdateCommand(CrUpdt.GetSql, eConnString.BussinessOrData)
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking a cell moves the navigator to that row's hID, which in turn fires AfterNavigation
    ''' to load the line. The header row has index -1 and is ignored.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Try
            'On Click of the RowHeader
            If e.RowIndex = -1 Then
                Exit Sub
            End If
            'Show Data on Click on DataGridView row

            Dim nRowID As Object = DataGridView1.CurrentRow.Cells("hID").Value
            ' Only a positive hID triggers navigation, so blank or zero ids do nothing.
            If nRowID > 0 Then
                With RecNavigator1
                    .GotoID(nRowID)
                End With
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Key navigation mirrors the grid into the navigator. It runs on key up, after the grid has
    ''' already moved its current row for Up, Down, PageUp or PageDown.
    ''' </summary>
    Private Sub DataGridView1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyUp
        Try
            If DataGridView1.RowCount > 0 Then
                If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown Then
                    Dim nRowID As Object = DataGridView1.CurrentRow.Cells("hID").Value
                    If nRowID > 0 Then
                        With RecNavigator1
                            .GotoID(nRowID)
                        End With
                    End If
                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
