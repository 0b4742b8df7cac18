' Saves one journal line item from the entry fields and prepares the form for editing an existing
' line. On add-save, the item fields, the journal's id and GUID, and several fixed values become
' parameters for the usp_InsertItemTran stored procedure. The item grid is then reloaded for the
' same journal GUID, and the trade and item discount charts are refreshed. BeforeEdit records the
' selected row's item id, billed quantity, reference and the current totals in form-level fields.
' The save path reads tmpItemID and myReferance from those fields, so a save that follows an edit
' uses the values BeforeEdit captured.
Imports System.Windows.Forms.DataGridView
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabGstES
Imports HisabGST.HisabError

Namespace HisabGST
Partial Public Class GaldatecUnsignedDiscount
    Inherits HisabSys.oFormBase

    ' ReSharper disable once InconsistentNaming

    Private Sub oAEM1_OnAddSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try

            ' Parameters are created one by one below and then appended in a fixed order; later
            ' code reads this list by position, not by name.
            Dim lsSQL As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)

            Dim par0 As SqlClient.SqlParameter = oSQL.Paramertic.
                          MkParam("@JournalID", SqlDbType.Int, _myJournalID, ParameterDirection.Input)

            Dim par1 As SqlClient.SqlParameter = oSQL.Paramertic.
                      MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)

            Dim par2 As SqlClient.SqlParameter = oSQL.Paramertic.
                      MkParam("@ItemID", SqlDbType.Int, tmpItemID, ParameterDirection.Input)

            ' The barcode is always sent as an empty string, whatever the form shows.
            Dim par5 As SqlClient.SqlParameter = oSQL.Paramertic.
                  MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)

            Dim par6 As SqlClient.SqlParameter = oSQL.Paramertic.
                MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString, ParameterDirection.Input)

            Dim par7 As SqlClient.SqlParameter = oSQL.Paramertic.
                MkParam("@mybatch", SqlDbType.VarChar, txtMyBatch.Text.ToString, ParameterDirection.Input)

            Dim par8 As SqlClient.SqlParameter

            ' When no expiry date is picked, SQL NULL is sent instead of a date; otherwise the
            ' chosen date goes in as its long-date text.
            If dtExpDt.IsEmpty Then
                par8 = oSQL.Paramertic.
                    MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                par8 = oSQL.Paramertic.
                    MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString, ParameterDirection.Input)
            End If

            Dim par9 As SqlClient.SqlParameter = oSQL.Paramertic.
                    MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)

            Dim par10 As SqlClient.SqlParameter = oSQL.Paramertic.
                    MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value, ParameterDirection.Input)

            ' Total, sale and billed quantity all take the same txtTotQty value, so the three
            ' stored quantities always match on this form.
            Dim par11 As SqlClient.SqlParameter = oSQL.Paramertic.
                    MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)

            Dim par12 As SqlClient.SqlParameter = oSQL.Paramertic.
                      MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)

            ' Bill unit and sale unit both come from the SaleUnitID of obs1's current row, so
            ' billing is recorded in the sale unit.
            Dim par13 As SqlClient.SqlParameter = oSQL.Paramertic.
                    MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("SaleUnitID"), ParameterDirection.Input)

            Dim par14 As SqlClient.SqlParameter = oSQL.Paramertic.
                     MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)

            Dim par15 As SqlClient.SqlParameter = oSQL.Paramertic.
                  MkParam("@billUnitID", SqlDbType.Int, obs1.Current("SaleUnitID"), ParameterDirection.Input)

            Dim par16 As SqlClient.SqlParameter = oSQL.Paramertic.
                   MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)

            ' TaxRate, NetTradeRate and PrevRate all send the same txtNetTradeRate value.
            Dim par17 As SqlClient.SqlParameter = oSQL.Paramertic.
                    MkParam("@TaxRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)

            Dim par17x As SqlClient.SqlParameter = oSQL.Paramertic.
                 MkParam("@prate", SqlDbType.Decimal, TxtPrate.Value, ParameterDirection.Input)

            Dim par18 As SqlClient.SqlParameter = oSQL.Paramertic.
                   MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input)

            ' Strips tax out of the tax-inclusive MRP: with MRP 118 and 18% tax, 118 * 100 / 118 =
            ' 100. At 0% tax, the value equals the MRP.
            Dim par19 As SqlClient.SqlParameter = oSQL.Paramertic.
                 MkParam("@mrpbeforetax", SqlDbType.Decimal, (txtMrpAll.Value * 100 / (100 + TxtTaxPercent.Value)), ParameterDirection.Input)

            Dim par20 As SqlClient.SqlParameter = oSQL.Paramertic.
                      MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value, ParameterDirection.Input)

            Dim par21 As SqlClient.SqlParameter = oSQL.Paramertic.
                     MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value, ParameterDirection.Input)

            Dim par22 As SqlClient.SqlParameter = oSQL.Paramertic.
                MkParam("@SplDiscAmt", SqlDbType.Decimal, TxtExtraDiscount.Value, ParameterDirection.Input)

            ' The tax id comes from the combo's selected value, not its displayed percent; the
            ' percent is sent separately as @TaxPercent.
            Dim par23 As SqlClient.SqlParameter = oSQL.Paramertic.
                     MkParam("@TaxID", SqlDbType.Char, cboTaxPercent.SelectedValue, ParameterDirection.Input)

            ' Whether tax is computed after discount and whether free quantity is taxed come from
            ' the shared oOPTION1 sales settings, not from this form.
            Dim par24 As SqlClient.SqlParameter = oSQL.Paramertic.
                      MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscSales, ParameterDirection.Input)

            Dim par25 As SqlClient.SqlParameter = oSQL.Paramertic.
                  MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreeSales, ParameterDirection.Input)

            Dim par26 As SqlClient.SqlParameter = oSQL.Paramertic.
                  MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value, ParameterDirection.Input)

            Dim par27 As SqlClient.SqlParameter = oSQL.Paramertic.
                  MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value, ParameterDirection.Input)

            Dim par28 As SqlClient.SqlParameter = oSQL.Paramertic.
                MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value, ParameterDirection.Input)

            Dim par29 As SqlClient.SqlParameter = oSQL.Paramertic.
                  MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value, ParameterDirection.Input)

            Dim par30 As SqlClient.SqlParameter = oSQL.Paramertic.
                      MkParam("@NCCDPercent", SqlDbType.Decimal, txtNccdPercent.Value, ParameterDirection.Input)

            Dim par31 As SqlClient.SqlParameter = oSQL.Paramertic.
                      MkParam("@NCCDAmt", SqlDbType.Decimal, txtNccdAmt.Value, ParameterDirection.Input)

            Dim par32 As SqlClient.SqlParameter = oSQL.Paramertic.
                      MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)

            ' TradeRate repeats the bill rate from txtBillRate.
            Dim par34 As SqlClient.SqlParameter = oSQL.Paramertic.
                     MkParam("@TradeRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)

            Dim par35 As SqlClient.SqlParameter = oSQL.Paramertic.
                     MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)

            Dim par36 As SqlClient.SqlParameter = oSQL.Paramertic.
                     MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)

            Dim par37 As SqlClient.SqlParameter = oSQL.Paramertic.
                     MkParam("@PrevRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)

            Dim par38 As SqlClient.SqlParameter = oSQL.Paramertic.
                     MkParam("@TaxableAmt", SqlDbType.Decimal, TxtTaxableAmt.Value, ParameterDirection.Input)
            Dim par39 As SqlClient.SqlParameter = oSQL.Paramertic.
                    MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input)

            ' Bin id, dr_side, is_memo, isvalid, itemtype, Excise and EDamt are fixed constants
            ' here; none are read from the form.
            Dim par40 As SqlClient.SqlParameter = oSQL.Paramertic.
                MkParam("@BinID", SqlDbType.Int, 78, ParameterDirection.Input)

            Dim par41 As SqlClient.SqlParameter = oSQL.Paramertic.
                MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)

            Dim par42 As SqlClient.SqlParameter = oSQL.Paramertic.
                MkParam("@create_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input)

            Dim par43 As SqlClient.SqlParameter = oSQL.Paramertic.
                 MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)

            Dim par44 As SqlClient.SqlParameter = oSQL.Paramertic.
                 MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value, ParameterDirection.Input)

            Dim par45 As SqlClient.SqlParameter = oSQL.Paramertic.
                     MkParam("@remarks", SqlDbType.Char, txtRemarks.Text, ParameterDirection.Input)
            ' myReferance is the value read in BeforeEdit when editing; on other paths it keeps
            ' whatever the field last held.
            Dim par46 As SqlClient.SqlParameter = oSQL.Paramertic.
                     MkParam("@referance", SqlDbType.Char, myReferance, ParameterDirection.Input)
            Dim par47 As SqlClient.SqlParameter = oSQL.Paramertic.
                 MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)

            Dim par48 As SqlClient.SqlParameter = oSQL.Paramertic.
                  MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)

            Dim par49 As SqlClient.SqlParameter = oSQL.Paramertic.
                MkParam("@Excise", SqlDbType.Decimal, 0, ParameterDirection.Input)

            Dim par50 As SqlClient.SqlParameter = oSQL.Paramertic.
                MkParam("@EDamt", SqlDbType.Decimal, 0, ParameterDirection.Input)

            Dim par51 As SqlClient.SqlParameter = oSQL.Paramertic.
                MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value, ParameterDirection.Input)

            Dim par52 As SqlClient.SqlParameter = oSQL.Paramertic.
                MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value, ParameterDirection.Input)

            ' This order places @JournalID at index 0 and @ItemID at index 2; the result check
            ' after the stored procedure call depends on those positions.
            lsSQL.Add(par0)
            lsSQL.Add(par1)
            lsSQL.Add(par2)
            lsSQL.Add(par5)
            lsSQL.Add(par6)
            lsSQL.Add(par7)
            lsSQL.Add(par8)
            lsSQL.Add(par9)
            lsSQL.Add(par10)
            lsSQL.Add(par11)
            lsSQL.Add(par12)
            lsSQL.Add(par13)


            lsSQL.Add(par14)
            lsSQL.Add(par15)
            lsSQL.Add(par16)
            lsSQL.Add(par17)
            lsSQL.Add(par17x)

            lsSQL.Add(par18)
            lsSQL.Add(par19)

            lsSQL.Add(par20)
            lsSQL.Add(par21)
            lsSQL.Add(par22)
            lsSQL.Add(par23)
            lsSQL.Add(par24)
            lsSQL.Add(par25)
            lsSQL.Add(par26)
            lsSQL.Add(par27)
            lsSQL.Add(par28)
            lsSQL.Add(par29)
            lsSQL.Add(par30)
            lsSQL.Add(par31)
            lsSQL.Add(par32)
            lsSQL.Add(par34)
            lsSQL.Add(par35)
            lsSQL.Add(par36)
            lsSQL.Add(par37)
            lsSQL.Add(par38)
            lsSQL.Add(par39)
            lsSQL.Add(par40)
            lsSQL.Add(par41)
            lsSQL.Add(par42)
            lsSQL.Add(par43)
            lsSQL.Add(par44)
            lsSQL.Add(par45)
            lsSQL.Add(par46)
            lsSQL.Add(par47)
            lsSQL.Add(par48)
            lsSQL.Add(par49)
            lsSQL.Add(par50)
            lsSQL.Add(par51)
            lsSQL.Add(par52)

            ' Runs the insert on the business data connection with the full parameter list.
            oSQL.Paramertic.RunStored(
             "usp_InsertItemTran", eConnString.BussinessOrData, lsSQL, -100)

            ' After the call, position 0 is compared to false. In that case the value at position
            ' 2 is shown and the add-save event is cancelled through e.Cancel.
            If lsSQL(0).SqlValue = SqlTypes.SqlBoolean.False Then

                MessageBox.Show(lsSQL(2).Value.ToString)
                e.Cancel = True

            Else

            End If


            ' The grid is rebuilt on every pass, even after a cancel. It shows only lines whose
            ' journalGUID matches this journal, with the GUID placed in the query text through
            ' oLIB.Strings.ToSave.
            DataGridView1.DataSource = oSQL.openQuery(
                    "select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " &
                    oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData, -100)

            ' Rows are ordered by hID, so moving to the bottom selects the row with the highest
            ' hID.
            DataGridView1.GoRowBottom()

            ' Both discount charts are updated after each save attempt, including one just
            ' cancelled above.
            InsertUpdateTradeDiscChart()
            InsertUpdateItemDiscChart()

            ' Focus returns to the Add button, ready for the next line item.
            btnAdd.Select()
            btnAdd.Focus()

        Catch ex As Exception
            ' Any exception is reported through ShowError; e.Cancel is not set on this path.
            ShowError(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Runs before an edit starts and records what the later save and the total adjustments need
    ''' from the selected row.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        Try
            RecNavigator1.DeRefresh()

            ' With no rows in obs there is nothing to edit, so the edit is cancelled before any
            ' field is read.
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
                Exit Sub
            End If

            ' tmpItemID is the item id that the add-save handler sends as @ItemID.
            tmpItemID = obs.Current("itemid")

            ' The billed quantity before the edit is kept in StockBeforeEdit.
            StockBeforeEdit = obs.Current("billqty")

            ' Gross profit and net total are captured from the form as they stand before the edit
            ' changes them.
            lnGrossProfitBeforeEdit = txtGrossProfit.Value
            lnTotNetAmountBeforeEdit = txtTotNet.Value

            ' The row's stored reference is read back by hID and kept in myReferance, which the
            ' add-save handler sends as @referance.
            myReferance = oSQL.Run.GetValue("SELECT referance FROM ItemTran WHERE hID = " & obs.Current("hID").ToString)

        Catch ex As Exception
            ' An exception here is reported and does not cancel the edit.
            ShowError(ex)

        End Try

    End Sub

End Class
End Namespace
