' Handles the add, edit and delete events that oAEM1 raises for item lines of a stock transfer. On
' add-save, usp_InsertItemTran runs twice with the same form values: first with dr_side 0 and the
' reference held in myReferance, then with dr_side 1 and a reference from GUIDs.GUID. Between the
' two calls the grid is reloaded with the journal's dr_side 0 rows. BeforeEdit checks permission
' and that obs has a current row, then stores that row's billqty in StockBeforeEdit and its
' ItemTran reference in myReferance, which the add-save path reads later. Edit-save updates
' ItemTran by JournalhGUID and reloads the grid, and BeforeDel applies the delete checks.
Imports System.Data.SqlClient
Imports HisabSys.DataMaster
Imports HisabSys.oLIB
Imports System.ComponentModel
Imports HisabSys

Namespace HisabGST
Partial Public Class frmStockTransferDetails
    Inherits HisabSys.oFormBase

#Region "variables for addSave"
#End Region


    Private Sub oAEM1_OnAddSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave


        Try

            ' After the call, entries 0 and 2 of this list are read back as a boolean status and a
            ' message. Add appends to the end, so the parameters added below never shift whatever
            ' the list starts with.
            Dim myParams As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            Dim JournalhGUID = oSQL.Paramertic.MkParam("@JournalhGUID", SqlDbType.Char, lsJournalhGUID)
            Dim journalGUID = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, lsjournalGUID)
            Dim ItemGUID = oSQL.Paramertic.MkParam("@ItemGUID", SqlDbType.Char, lsItemGUID)
            Dim barcodeID = oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, lsbarcodeID)
            Dim batch = oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, lsbatch)
            Dim mybatch = oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, lsmybatch)

            Dim expdt As Object
            ' An empty picker sends SQL null. Otherwise the value goes through ToLongDateString,
            ' which drops the time of day before it reaches the Date-typed parameter.
            If dtExpDt.IsEmpty Then
                expdt = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null)
            Else
                expdt = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString())
            End If

            Dim qty = oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, lnqty.ToString())
            Dim freeqty = oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, lnfreeqty.ToString())
            Dim totqty = oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, lntotqty.ToString())
            Dim totSaleQty = oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, lnTotSaleQty.ToString())
            Dim SaleUnitGuid = oSQL.Paramertic.MkParam("@SaleUnitGuid", SqlDbType.Char, lsSaleUnitGUID)
            ' The billed quantity is read from the txtTotSaleQty control, not from lnTotSaleQty,
            ' and is sent as Float while the other quantities are Decimal.
            Dim billqty = oSQL.Paramertic.MkParam("@billqty", SqlDbType.Float, txtTotSaleQty.Value.ToString())
            Dim billUnitGuid = oSQL.Paramertic.MkParam("@billUnitGuid", SqlDbType.Char, lsbillUnitGuid.ToString())
            Dim billRate = oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, lnbillRate.ToString())

            Dim TaxRate = oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, lnTaxRate.ToString())

            Dim prate = oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, txtPurchaseRate.Text)
            Dim mrpall = oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, lnmrpall.ToString())
            Dim mrpbeforetax = oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, lnmrpbeforetax)
            Dim idiscPercent = oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, lnidiscPercent)
            Dim TradeDiscPercent = oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, lnTradeDiscPercent)
            Dim SplDiscAmt = oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, lnSplDiscAmt.ToString())
            ' If no tax entry is selected, SelectedValue is Nothing and ToString raises an
            ' exception. The Catch below reports it, and this insert does not run.
            Dim TaxGUID = oSQL.Paramertic.MkParam("@TaxGUID", SqlDbType.Char, cboTaxPercent.SelectedValue.ToString())

            Dim TaxAfterDisc = oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, lnTaxAfterDisc.ToString())
            Dim TaxonFree = oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, lnTaxonFree.ToString())
            ' This uses the combo's displayed text, while @TaxGUID above uses its selected value.
            ' The text must therefore parse as a number for the Decimal parameter.
            Dim TaxPercent = oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, cboTaxPercent.Text.ToString())
            Dim TaxAmt = oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, lnTaxAmt.ToString())

            Dim cst_rt = oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, lncst_rt)
            Dim gross_amt = oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, lngross_amt)
            Dim Excise = oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, lnExcise)
            Dim EDamt1 = oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, EDamt)
            Dim TaxSuff = oSQL.Paramertic.MkParam("@TaxSuff", SqlDbType.Decimal, lnTaxSuff)
            Dim TradeRate = oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, lnTradeRate.ToString())
            Dim NetTradeRate = oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, TxtNetTradeRate.Value)
            Dim NetRate = oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, lnNetRate.ToString())
            Dim PrevRate = oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, lnPrevRate)
            Dim TaxableAmt = oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Float, TxtTaxableAmt.Value.ToString())
            Dim NetAmt = oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, lnNetAmt.ToString())
            Dim BinGUID = oSQL.Paramertic.MkParam("@BinGUID", SqlDbType.Char, cboBin.SelectedValue)
            ' Here dr_side is 0. The second block sends 1 and otherwise repeats these values,
            ' except for @referance.
            Dim dr_side = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0)
            Dim create_user = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, lncreate_user)
            Dim is_memo = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0)
            Dim remarks = oSQL.Paramertic.MkParam("@remarks", SqlDbType.Char, txtRemarks.Text)
            ' myReferance is filled by BeforeEdit from the ItemTran row under the cursor. On add
            ' it carries whatever value was last stored there.
            Dim referance1 = oSQL.Paramertic.MkParam("@referance", SqlDbType.Char, myReferance)

            myParams.Add(JournalhGUID)
            myParams.Add(journalGUID)
            myParams.Add(ItemGUID)
            myParams.Add(barcodeID)
            myParams.Add(batch)
            myParams.Add(mybatch)
            myParams.Add(expdt)
            myParams.Add(qty)
            myParams.Add(freeqty)
            myParams.Add(totqty)
            myParams.Add(totSaleQty)
            myParams.Add(SaleUnitGuid)
            myParams.Add(billqty)
            myParams.Add(billUnitGuid)
            myParams.Add(billRate)
            myParams.Add(TaxRate)
            myParams.Add(prate)
            myParams.Add(mrpall)
            myParams.Add(mrpbeforetax)
            myParams.Add(idiscPercent)
            myParams.Add(TradeDiscPercent)
            myParams.Add(SplDiscAmt)
            myParams.Add(TaxGUID)
            myParams.Add(TaxAfterDisc)
            myParams.Add(TaxonFree)
            myParams.Add(TaxPercent)
            myParams.Add(TaxAmt)
            myParams.Add(cst_rt)
            myParams.Add(gross_amt)
            myParams.Add(Excise)
            myParams.Add(EDamt1)
            myParams.Add(TaxSuff)
            myParams.Add(TradeRate)
            myParams.Add(NetTradeRate)
            myParams.Add(NetRate)
            myParams.Add(PrevRate)
            myParams.Add(TaxableAmt)
            myParams.Add(NetAmt)
            myParams.Add(BinGUID)
            myParams.Add(dr_side)
            myParams.Add(create_user)
            myParams.Add(is_memo)
            myParams.Add(remarks)
            myParams.Add(referance1)

            ' The procedure runs against the BussinessOrData connection. Its outcome is read from
            ' the same parameter list afterwards.
            oSQL.Paramertic.RunStored("usp_InsertItemTran", eConnString.BussinessOrData, myParams)
            ' A False status only shows entry 2's text in a message box. The grid reload and the
            ' second insert still go ahead.
            If CType(myParams(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(myParams(2).Value.ToString)
            End If

            ' Only dr_side 0 rows of the journal _myHguid are listed, ordered by hID. GoRowBottom
            ' then selects the last row in that order.
            DataGridView1.DataSource = oSQL.openQuery("select nm as 'Name', totQty as 'Qty', netAmt as 'Amount',hID from ItemLedgerForSalePurchaseGrid WHERE dr_side=0 AND journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID")
            DataGridView1.GoRowBottom()

        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try

        ' This second insert runs whether or not the first one succeeded. The grid is not reloaded
        ' afterwards, because the grid query filters to dr_side 0 and would not show this row.
        Try

            Dim myParams As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            Dim JournalhGUID = oSQL.Paramertic.MkParam("@JournalhGUID", SqlDbType.Char, lsJournalhGUID)
            Dim journalGUID = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, lsjournalGUID)
            Dim ItemGUID = oSQL.Paramertic.MkParam("@ItemGUID", SqlDbType.Char, lsItemGUID)
            Dim barcodeID = oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, lsbarcodeID)
            Dim batch = oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, lsbatch)
            Dim mybatch = oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, lsmybatch)

            Dim expdt As Object
            If dtExpDt.IsEmpty Then
                expdt = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null)
            Else
                expdt = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString())
            End If

            Dim qty = oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, lnqty.ToString())
            Dim freeqty = oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, lnfreeqty.ToString())
            Dim totqty = oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, lntotqty.ToString())
            Dim totSaleQty = oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, lnTotSaleQty.ToString())
            Dim SaleUnitGuid = oSQL.Paramertic.MkParam("@SaleUnitGuid", SqlDbType.Char, lsSaleUnitGUID)
            Dim billqty = oSQL.Paramertic.MkParam("@billqty", SqlDbType.Float, txtTotSaleQty.Value.ToString())
            Dim billUnitGuid = oSQL.Paramertic.MkParam("@billUnitGuid", SqlDbType.Char, lsbillUnitGuid.ToString())
            Dim billRate = oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, lnbillRate.ToString())
            Dim TaxRate = oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, lnTaxRate.ToString())
            Dim prate = oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, txtPurchaseRate.Text)
            Dim mrpall = oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, lnmrpall.ToString())
            Dim mrpbeforetax = oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, lnmrpbeforetax)
            Dim idiscPercent = oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, lnidiscPercent)
            Dim TradeDiscPercent = oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, lnTradeDiscPercent)
            Dim SplDiscAmt = oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, lnSplDiscAmt.ToString())
            Dim TaxGUID = oSQL.Paramertic.MkParam("@TaxGUID", SqlDbType.Char, cboTaxPercent.SelectedValue.ToString())
            Dim TaxAfterDisc = oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, lnTaxAfterDisc.ToString())
            Dim TaxonFree = oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, lnTaxonFree.ToString())
            Dim TaxPercent = oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, cboTaxPercent.Text.ToString())
            Dim TaxAmt = oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, lnTaxAmt.ToString())
            Dim cst_rt = oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, lncst_rt)
            Dim gross_amt = oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, lngross_amt)
            Dim Excise = oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, lnExcise)
            Dim EDamt1 = oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, EDamt)
            Dim TaxSuff = oSQL.Paramertic.MkParam("@TaxSuff", SqlDbType.Decimal, lnTaxSuff)
            Dim TradeRate = oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, lnTradeRate.ToString())
            Dim NetTradeRate = oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, TxtNetTradeRate.Value)
            Dim NetRate = oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, lnNetRate.ToString())
            Dim PrevRate = oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, lnPrevRate)
            Dim TaxableAmt = oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Float, TxtTaxableAmt.Value.ToString())
            Dim NetAmt = oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, lnNetAmt.ToString())
            Dim BinGUID = oSQL.Paramertic.MkParam("@BinGUID", SqlDbType.Char, cboBin.SelectedValue)
            Dim dr_side = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1)
            Dim create_user = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, lncreate_user)
            Dim is_memo = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0)
            Dim remarks = oSQL.Paramertic.MkParam("@remarks", SqlDbType.Char, txtRemarks.Text)
            ' Unlike the dr_side 0 row, the reference here comes from GUIDs.GUID rather than from
            ' myReferance.
            Dim referance1 = oSQL.Paramertic.MkParam("@referance", SqlDbType.Char, GUIDs.GUID.ToString())

            myParams.Add(JournalhGUID)
            myParams.Add(journalGUID)
            myParams.Add(ItemGUID)
            myParams.Add(barcodeID)
            myParams.Add(batch)
            myParams.Add(mybatch)
            myParams.Add(expdt)
            myParams.Add(qty)
            myParams.Add(freeqty)
            myParams.Add(totqty)
            myParams.Add(totSaleQty)
            myParams.Add(SaleUnitGuid)
            myParams.Add(billqty)
            myParams.Add(billUnitGuid)
            myParams.Add(billRate)
            myParams.Add(TaxRate)
            myParams.Add(prate)
            myParams.Add(mrpall)
            myParams.Add(mrpbeforetax)
            myParams.Add(idiscPercent)
            myParams.Add(TradeDiscPercent)
            myParams.Add(SplDiscAmt)
            myParams.Add(TaxGUID)
            myParams.Add(TaxAfterDisc)
            myParams.Add(TaxonFree)
            myParams.Add(TaxPercent)
            myParams.Add(TaxAmt)
            myParams.Add(cst_rt)
            myParams.Add(gross_amt)
            myParams.Add(Excise)
            myParams.Add(EDamt1)
            myParams.Add(TaxSuff)
            myParams.Add(TradeRate)
            myParams.Add(NetTradeRate)
            myParams.Add(NetRate)
            myParams.Add(PrevRate)
            myParams.Add(TaxableAmt)
            myParams.Add(NetAmt)
            myParams.Add(BinGUID)
            myParams.Add(dr_side)
            myParams.Add(create_user)
            myParams.Add(is_memo)
            myParams.Add(remarks)
            myParams.Add(referance1)

            oSQL.Paramertic.RunStored("usp_InsertItemTran", eConnString.BussinessOrData, myParams)
            ' Same status check as the first insert. A False status shows entry 2 and the handler
            ' then ends normally.
            If CType(myParams(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(myParams(2).Value.ToString)
            End If
            'dr_side=1
            ' WRITE ITRAN OF SALE AND ITRAN OF PUR
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs before editing starts. It can cancel the edit, and it captures values that later
    ''' handlers read.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        ' Setting Cancel does not leave the handler. The record checks below still run, and they
        ' may still load StockBeforeEdit and myReferance for a user who lacks the right.
        If LocalUsrRole.EditSales = False Then
            MessageBox.Show("You are not authorised to edit sales")
            e.Cancel = True
        End If


        '2. store temporary in firstStkChg at begining of the forms for one time only
        Try
            ' With no rows, the handler cancels and exits before obs.Current is read, which would
            ' otherwise have no row to return.
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
                Exit Sub
            End If
            ' Keeps the billed quantity from before any change, so it can be compared once the
            ' edit is saved.
            StockBeforeEdit = obs.Current("billqty")
            ' The reference is fetched by the current row's hID, which is concatenated into the
            ' SQL text. It is stored in myReferance, and OnAddSave sends that value as @referance
            ' for the dr_side 0 row.
            myReferance = oSQL.Run.GetValue("SELECT referance FROM ItemTran WHERE hID = " & obs.Current("hID").ToString)
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' This handler has no Try, so an error from building or running the update goes to whatever
    ''' raised the event. The grid reload is skipped in that case.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Dim ssql As New sUpdateSQL

        ssql.TABLEc = "ItemTran"
        ' qty and totqty both take the same value. totSaleQty divides that value by
        ' lnConversionRatio, so 24 with a ratio of 12 stores 2. editTime comes from
        ' oLIB.update_time called with the MDB database type.
        ssql.SETc = GetExpr("qty", txtTotSaleQty.Value.ToString, eDataType.Numeric) & "," &
            GetExpr("totqty", txtTotSaleQty.Value.ToString, eDataType.Numeric) & "," &
            GetExpr("totSaleQty", (txtTotSaleQty.Value / lnConversionRatio).ToString, eDataType.Numeric) & "," &
            GetExpr("NetAmt", txtNetAmt.Value.ToString, eDataType.Numeric) & "," &
            GetExpr("BinGUID", cboBin.SelectedValue.ToString, eDataType.Strings) & "," &
            GetExpr("remarks", txtRemarks.Text, eDataType.Strings) & "," &
            GetExpr("edit_user", update_by, eDataType.Strings) & ",editTime = " & oLIB.update_time(eDataBaseTyp.MDB)


        ' The filter is the current row's JournalhGUID, so every ItemTran row sharing that value
        ' gets the same new quantities, amount, bin and remarks.
        ssql.WHEREc = "JournalhGUID=" & oLIB.Strings.ToSave(obs.Current("JournalhGUID").ToString)

        ' The update runs through oSQL.Run.UpdateCommand using the text that sUpdateSQL assembles
        ' from TABLEc, SETc and WHEREc.
        oSQL.Run.UpdateCommand(ssql.GetSql)
        DataGridView1.DataSource = oSQL.openQuery("select nm as 'Name', totQty as 'Qty', netAmt as 'Amount',hID from ItemLedgerForSalePurchaseGrid WHERE dr_side=0 AND journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID")
        ' After the reload, the row whose hid equals the navigator's current ID is selected again,
        ' so the cursor stays on the edited line.
        DataGridView1.GoRow("hid", RecNavigator1.IdCur)

    End Sub

    ''' <summary>
    ''' Mirrors BeforeEdit. A missing delete right sets Cancel but does not return, so the
    ''' empty-list check still runs.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel

        If LocalUsrRole.DeleteSales = False Then
            MessageBox.Show("You are not authorised to delete sales")
            e.Cancel = True
        End If

        Try
            ' An empty list cancels the delete and exits. Any exception from reading obs is shown,
            ' and Cancel is left as it was.
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
                Exit Sub
            End If
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try


    End Sub

End Class
End Namespace
