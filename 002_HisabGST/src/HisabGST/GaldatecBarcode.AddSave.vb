' Saves one item line of the barcode entry form and prepares the form for editing an existing
' line. On add-save, the handler reads the item, batch, quantity, rate, discount and tax fields
' into a parameter list and runs usp_InsertItemTran on the business connection. It then reloads
' the grid of lines for the current journal GUID and refreshes the trade and item discount charts.
' Before an edit, the second handler stores the selected row's item ID and reference in form
' fields that the add-save handler later sends, along with the row's billed quantity and the
' form's current totals. Both handlers pass any exception to the shared error display.
Imports HisabSys.DataMaster
Imports HisabSys.oLIB.Strings
Imports HisabSys.oLIB.Validation
Imports HisabSys.DataMaster.oSQL
Imports HisabSys.DataMaster.oSQL.Run
Imports HisabSys
Imports DevExpress.XtraReports.UI
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports HisabGstES
Imports HisabGST.HisabError.clsCommon

Namespace HisabGST
Partial Public Class GaldatecBarcode
    Inherits oFormBase

    ''' <summary>
    ''' Builds the stored-procedure parameters from the form's controls and the current binding row
    ''' (obs1), runs the procedure, then refreshes the grid and charts; on a reported failure it
    ''' sets e.Cancel so the add manager does not complete the save.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddSave

        Try

            ' The failure check below reads entry 0 as a boolean flag and entry 2 as a message, so
            ' the collection returned here must already hold those entries before the inputs are
            ' appended.
            Dim oParam As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            Dim paramJournalID As SqlParameter = oSQL.Paramertic.MkParam("@JournalID", SqlDbType.Int, Me._myJournalID, ParameterDirection.Input)
            Dim ParamJournalGUID As SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)
            ' tmpItemID is a form field; oAEM1_BeforeEdit sets it from the current grid row, so an
            ' edit resends the item of the selected line.
            Dim paramItemID As SqlParameter = oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, tmpItemID, ParameterDirection.Input)
            Dim Parambarcode As SqlParameter = oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, txtBarcode.Text.Trim.ToString, ParameterDirection.Input)
            Dim parambatch As SqlParameter = oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString, ParameterDirection.Input)
            Dim parammybatch As SqlParameter = oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, txtMyBatch.Text.ToString, ParameterDirection.Input)
            Dim paramExpDt As SqlParameter
            ' An empty expiry date is sent as SQL NULL rather than as any default date.
            If dtExpDt.IsEmpty Then
                paramExpDt = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                ' The date is passed as the long date text of the current culture, so the
                ' parameter's conversion to SqlDbType.Date must accept that format.
                paramExpDt = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString, ParameterDirection.Input)
            End If
            Dim paramqty As SqlParameter = oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, Me.txtQty.Value, ParameterDirection.Input)
            Dim paramfreeqty As SqlParameter = oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, Me.txtFree.Value, ParameterDirection.Input)
            Dim paramTotQty As SqlParameter = oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            ' Total sale quantity and bill quantity both carry the same total quantity. Bill unit
            ' and sale unit both come from the row's SaleUnitID, so no unit conversion happens
            ' here.
            Dim paramTotSaleQty As SqlParameter = oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim paramSaleUnitID As SqlParameter = oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("SaleUnitID"), ParameterDirection.Input)
            Dim paramBillQty As SqlParameter = oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim paramBillUnitID As SqlParameter = oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("SaleUnitID"), ParameterDirection.Input)
            Dim paramTradeRate As SqlParameter = oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, Me.txtBillRate.Value, ParameterDirection.Input)
            Dim paramNetTradeRate As SqlParameter = oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, Me.txtNetTradeRate.Value, ParameterDirection.Input)

            Dim paramPRate As SqlParameter = oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, Me.TxtPrate.Value, ParameterDirection.Input)

            Dim paramMrp As SqlParameter = oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, Me.txtMrpAll.Value, ParameterDirection.Input)
            ' MRP is treated as tax-inclusive and the tax is backed out: with MRP 118 and tax 18,
            ' the result is 118 * 100 / 118 = 100.
            Dim paramMrpBeforeTax As SqlParameter = oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, Decimal.Divide(Me.txtMrpAll.Value * 100, 100 + TxtTaxPercent.Value), ParameterDirection.Input)
            Dim paramDiscPercent As SqlParameter = oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, Me.txtIDiscPer.Value, ParameterDirection.Input)
            Dim paramTradeDiscPercent As SqlParameter = oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, Me.txtTDiscPer.Value, ParameterDirection.Input)
            Dim paramSpl As SqlParameter = oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, Me.TxtExtraDiscount.Value, ParameterDirection.Input)
            Dim paramTaxID As SqlParameter = oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Char, cboTaxPercent.SelectedValue, ParameterDirection.Input)
            ' These two flags come from the global sales options rather than from this form, so
            ' every line saved uses the same tax-after-discount and tax-on-free settings.
            Dim paramTaxAfterDisc As SqlParameter = oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, ModuleMain1.oOPTION1.TaxAfterDiscSales, ParameterDirection.Input)
            Dim paramTaxOnFree As SqlParameter = oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, ModuleMain1.oOPTION1.TaxonFreeSales, ParameterDirection.Input)
            Dim paramTaxPercent As SqlParameter = oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, Me.TxtTaxPercent.Value, ParameterDirection.Input)
            Dim paramTaxAmt As SqlParameter = oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, Me.txtTaxAmt.Value, ParameterDirection.Input)
            Dim paramCstRt As SqlParameter = oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, Me.txtTaxSuff.Value, ParameterDirection.Input)
            Dim ParamGross As SqlParameter = oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, Me.txtGrossAmt.Value, ParameterDirection.Input)
            Dim paramNccdPercent As SqlParameter = oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, Me.txtNccdPercent.Value, ParameterDirection.Input)
            Dim paramNccd As SqlParameter = oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, Me.txtNccdAmt.Value, ParameterDirection.Input)
            Dim paramCessPercent As SqlParameter = oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)
            ' @TradeRate repeats the bill rate sent as @billRate. The net trade rate goes out
            ' three times, as @TaxRate, @NetTradeRate and @PrevRate.
            Dim paramtraderate1 As SqlParameter = oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, Me.txtBillRate.Value, ParameterDirection.Input)
            Dim paramNettraderate1 As SqlParameter = oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, Me.txtNetTradeRate.Value, ParameterDirection.Input)
            Dim paramNetRate As SqlParameter = oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, Me.txtNetRate.Value, ParameterDirection.Input)
            Dim paramPrevQty As SqlParameter = oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, Me.txtNetTradeRate.Value, ParameterDirection.Input)
            Dim paramTaxable As SqlParameter = oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, Me.TxtTaxableAmt.Value, ParameterDirection.Input)
            Dim paramNetAmt As SqlParameter = oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, Me.txtNetAmt.Value, ParameterDirection.Input)
            ' The bin ID is passed as text into an Int parameter and relies on conversion when the
            ' command runs.
            Dim paramBinID As SqlParameter = oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, obs1.Current("BinID").ToString, ParameterDirection.Input)
            ' The constants below fix this line as credit side (0), not a memo (0), valid (1),
            ' item type 2, and with zero excise and ED amounts.
            Dim Paramdr As SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim parmuserID As SqlParameter = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, HisabSys.oLIB.update_by, ParameterDirection.Input)
            Dim paramMemo As SqlParameter = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim paramCessAmt As SqlParameter = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value, ParameterDirection.Input)
            Dim Paramremarks As SqlParameter = oSQL.Paramertic.MkParam("@remarks", SqlDbType.Char, txtRemarks.Text, ParameterDirection.Input)
            ' myReferance holds the value oAEM1_BeforeEdit read from ItemTran for the row being
            ' edited.
            Dim ParamReferance As SqlParameter = oSQL.Paramertic.MkParam("@referance", SqlDbType.Char, myReferance, ParameterDirection.Input)
            Dim Paramisvalid As SqlParameter = oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)
            Dim paramItemType As SqlParameter = oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
            Dim paramExcise As SqlParameter = oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim paramEDamt As SqlParameter = oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim paramAddlCessRt As SqlParameter = oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value, ParameterDirection.Input)
            Dim paramAddlCessAmt As SqlParameter = oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value, ParameterDirection.Input)

            ' Parameters are appended in a fixed order after the pre-seeded entries, which keeps
            ' indexes 0 and 2 pointing at the result values read after the call.
            oParam.Add(paramJournalID)
            oParam.Add(ParamJournalGUID)
            oParam.Add(paramItemID)
            oParam.Add(Parambarcode)
            oParam.Add(parambatch)
            oParam.Add(parammybatch)
            oParam.Add(paramExpDt)
            oParam.Add(paramqty)
            oParam.Add(paramfreeqty)
            oParam.Add(paramTotQty)
            oParam.Add(paramTotSaleQty)
            oParam.Add(paramSaleUnitID)
            oParam.Add(paramBillQty)
            oParam.Add(paramBillUnitID)
            oParam.Add(paramTradeRate)
            oParam.Add(paramNetTradeRate)
            oParam.Add(paramPRate)
            oParam.Add(paramMrp)
            oParam.Add(paramMrpBeforeTax)
            oParam.Add(paramDiscPercent)
            oParam.Add(paramTradeDiscPercent)
            oParam.Add(paramSpl)
            oParam.Add(paramTaxID)
            oParam.Add(paramTaxAfterDisc)
            oParam.Add(paramTaxOnFree)
            oParam.Add(paramTaxPercent)
            oParam.Add(paramTaxAmt)
            oParam.Add(paramCstRt)
            oParam.Add(ParamGross)
            oParam.Add(paramNccdPercent)
            oParam.Add(paramNccd)
            oParam.Add(paramCessPercent)
            oParam.Add(paramtraderate1)
            oParam.Add(paramNettraderate1)
            oParam.Add(paramNetRate)
            oParam.Add(paramPrevQty)
            oParam.Add(paramTaxable)
            oParam.Add(paramNetAmt)
            oParam.Add(paramBinID)
            oParam.Add(Paramdr)
            oParam.Add(parmuserID)
            oParam.Add(paramMemo)
            oParam.Add(paramCessAmt)
            oParam.Add(Paramremarks)
            oParam.Add(ParamReferance)
            oParam.Add(Paramisvalid)
            oParam.Add(paramItemType)
            oParam.Add(paramExcise)
            oParam.Add(paramEDamt)
            oParam.Add(paramAddlCessRt)
            oParam.Add(paramAddlCessAmt)

            oSQL.Paramertic.RunStored("usp_InsertItemTran", eConnString.BussinessOrData, oParam, -100)

            ' When the procedure reports False, its message is shown and the save is cancelled.
            ' Even then, execution continues and the grid and charts are still reloaded.
            If CType(oParam.Item(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(oParam(2).Value.ToString)
                e.Cancel = True
            Else
            End If

            ' Lines are listed for the current journal GUID only, ordered by hID, so the most
            ' recently inserted line sorts last and GoRowBottom lands on it.
            Me.DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & ToSave(_myHguid) + " ORDER BY hID", eConnString.BussinessOrData, -100)
            DataGridView1.GoRowBottom()
            ' Both discount charts are rebuilt after every save so they reflect the line just
            ' stored.
            InsertUpdateTradeDiscChart()
            InsertUpdateItemDiscChart()
            ' Focus returns to the Add button so the next line can be started straight away.
            Me.btnAdd.Select() : Me.btnAdd.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Runs before the add manager enters edit mode. It cancels when there are no rows; otherwise
    ''' it copies the selected row's data into the form fields that the save handler and later code
    ''' rely on.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeEdit

        Try
            ' The navigator is refreshed before obs.Count is checked, so the count and Current
            ' reflect the state after the refresh.
            Me.RecNavigator1.DeRefresh()
            If Me.obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            Else
                Me.tmpItemID = Me.obs.Current("itemid")
                ' The billed quantity, gross profit and total net amount are captured before any
                ' change, keeping the pre-edit values available after the fields are edited.
                Me.StockBeforeEdit = obs.Current("billqty")
                lnGrossProfitBeforeEdit = txtGrossProfit.Value
                lnTotNetAmountBeforeEdit = Me.txtTotNet.Value
                ' The reference is read from ItemTran by the row's hID, built into the SQL text,
                ' and later sent back unchanged as @referance on save.
                myReferance = oSQL.Run.GetValue("SELECT referance FROM ItemTran WHERE hID = " & obs.Current("hID").ToString)
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)

        End Try

    End Sub

End Class
End Namespace
