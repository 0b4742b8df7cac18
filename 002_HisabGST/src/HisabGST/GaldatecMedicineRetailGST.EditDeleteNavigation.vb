' Saves edits to and deletes item transaction rows of one journal, and keeps the on-screen fields,
' line grid and totals in step as the record navigator moves. The edit-save handler packs the
' form's values into parameters for usp_UpdateItemTran. After a save or delete, the line grid is
' reloaded by journal GUID and the totals by journal ID. Navigation loads the current row's item
' into obs1 first, then fillvalueOnNavigation derives bill, discount and profit figures from obs,
' obs1 and the text boxes. The trade discount handlers capture the value on focus so that
' validation can tell whether it changed.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI

Imports Microsoft.VisualBasic.FileIO
Imports System.Data.SqlClient

Imports System.ComponentModel
Imports HisabSys
Imports HisabSys.oLIB.Msg
Imports HisabSys.UI
Imports System.Data.SqlTypes
Imports HisabGSTES.ES

Imports HisabSAP
Imports Newtonsoft


Namespace HisabGST
Partial Public Class GaldatecMedicineRetailGST
    Inherits HisabSys.oFormBase

#Region " CORE AEM "
    ''' <summary>
    ''' Runs when an edited line is saved; setting e.Cancel keeps the form in edit mode. Both a
    ''' failed procedure result and any exception cancel the save.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave

        Try
            ' Parameters are added to this list in a fixed order, and the check after the
            ' procedure call reads entries by position (0 and 2), so inserting or reordering
            ' entries shifts what that check sees.
            Dim oPara As List(Of SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)

            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current("hID"), ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, obs.Current("ItemID"), ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString(), ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, txtMyBatch.Text.ToString(), ParameterDirection.Input))
            ' An empty expiry picker is sent as SQL null rather than a date. A set date is sent as
            ' its long date string.
            If dtExpDt.IsEmpty Then
                oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input))
            Else
                oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString, ParameterDirection.Input))
            End If

            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input))
            ' Total sale quantity and billed quantity both reuse the total quantity box, and
            ' billUnitID below reuses SaleUnitID, so the line is always billed in its sale unit.
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString(), ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString(), ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input))
            ' TaxRate is sent as the net trade rate passed through Val. TradeRate and PrevRate
            ' further down reuse the bill rate and the net trade rate in the same way.
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, Val(txtNetTradeRate.Value), ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, TxtPrate.Value, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input)) 'Mrp
            ' MRP with tax taken out, e.g. MRP 112 at 12 percent gives 112 * 100 / 112 = 100.
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, (txtMrpAll.Value * 100) / (100 + TxtTaxPercent.Value), ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, TxtExtraDiscount.Value, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Int, cboTaxPercent.SelectedValue.ToString(), ParameterDirection.Input))
            ' The tax-after-discount and tax-on-free flags come from the purchase options in
            ' oOPTION1, not from any control on this form.
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscPurchase, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreePurchase, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value, ParameterDirection.Input))

            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, txtNccdPercent.Value, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, txtNccdAmt.Value, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input))

            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input))

            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input))

            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, TxtTaxableAmt.Value, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, obs1.Current("BinID").ToString(), ParameterDirection.Input))

            ' Fixed values for dr_side, is_memo, isvalid and itemtype are passed on every save,
            ' whatever the form shows.
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@remarks", SqlDbType.VarChar, "", ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@referance", SqlDbType.VarChar, myReferance, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value, ParameterDirection.Input))
            oPara.Add(DataMaster.oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value, ParameterDirection.Input))

            DataMaster.oSQL.Paramertic.RunStored("usp_UpdateItemTran", eConnString.BussinessOrData, oPara)

            ' After the procedure runs, a SqlBoolean False in the first list entry means the
            ' update was refused. The third entry's value is then shown as the message and the
            ' save is cancelled.
            If oPara.Item(0).SqlValue = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(oPara(2).Value.ToString)
                e.Cancel = True

            Else

            End If
            ' The grid and totals are reloaded after the save whether or not it was refused. The
            ' grid is then repositioned to the navigator's current hID so the edited line stays
            ' selected.
            DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData)
            obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE JournalID = " & _myJournalID.ToString, eConnString.BussinessOrData)
            DataGridView1.GoRow("hid", RecNavigator1.IdCur)
            ' The trade and item discount charts are refreshed after every save attempt that
            ' reaches this point.
            InsertUpdateTradeDiscChart()
            InsertUpdateItemDiscChart()
            btnAdd.Select()
            btnAdd.Focus()
        Catch ex As Exception
            MyError.ViewSingle(ex)
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current line after a Yes/No confirmation, removing the ItemTran row whose hID
    ''' matches obs.Current. Answering No cancels the delete through e.Cancel.
    ''' </summary>
    Private Sub oAEM1_OnDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try

            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            If oLIB.Msg.Show("Want to delete this record ?", "Items", eMsgBtns.YesNo, eMsgIcon.Question) = eYesNoANS.Yes Then
                DataMaster.oSQL.Run.DeleteCommand("ItemTran", oLIB.GetExpr("hID", obs.Current("hID").ToString, eDataType.Numeric), eConnString.BussinessOrData)
            Else
                e.Cancel = True


            End If
            ' The grid is reloaded whichever answer was given, so it reflects the table after a
            ' delete or stays the same after a refusal.
            DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData)

            ' Esc and the form's cancel key are pointed back at the exit button once the delete
            ' step is over.
            CancelButton = btnExit
            oAEM1.CancelByEsc = True

            btnDelete.Select()
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub


    ''' <summary>
    ''' After a delete, the navigator is refreshed before the derived fields are recomputed, so
    ''' fillvalueOnNavigation works on the record the navigator now holds.
    ''' </summary>
    Private Sub oAEM1_AfterDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.AfterDel
        RecNavigator1.DeRefresh()

        fillvalueOnNavigation()
    End Sub


#End Region
    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
#Region "Risky"

    ''' <summary>
    ''' Copies the selected item's unit, conversion ratio and tax settings from obs1 into the form.
    ''' Without a TaxID, the edit is cancelled and the method returns before any tax field is
    ''' touched.
    ''' </summary>
    Private Sub tagItems()
        Try
            lnConversionRatio = CDec(obs1.Current("ConversionRatio"))
            lblUnit.Text = obs1.Current("SaleUnit").ToString

            ' Builds a label such as "[ Box of  10  Strip ]". Decimal.ToInt32 drops any fraction
            ' of the ratio, so 2.5 displays as 2.
            lblUnitDescription.Text = "[ " + obs1.Current("PurchaseUnit").ToString.Trim + " of  " + Decimal.ToInt32(CDec(obs1.Current("ConversionRatio"))).ToString.Trim + "  " + obs1.Current("SaleUnit").ToString.Trim + " ]"

            If IsDBNull(obs1.Current("TaxID")) = True Then

                MessageBox.Show("The item has no tax, please update.")
                oAEM1.PerformCancel()
                Me.Focus()
                btnAdd.Select()
                Exit Sub
            End If


            cboTaxPercent.SelectedValue = obs1.Current("TaxID")
            TxtTaxPercent.Text = obs1.Current("taxpercent")
            ' Missing NCCD or cess percentages are shown as 0 rather than left as DBNull.
            If IsDBNull(obs1.Current("nccd")) = True Then
                txtNccdPercent.Text = 0
            Else
                txtNccdPercent.Text = obs1.Current("nccd")
            End If

            If IsDBNull(obs1.Current("cess")) = True Then
                txtCessPercent.Text = 0
            Else
                txtCessPercent.Text = obs1.Current("cess")
            End If

        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' On each move, the item row for the current line's itemID is loaded into obs1 before
    ''' fillvalueOnNavigation runs, because that method reads obs1 for the unit label.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation

        Try
            If obs.Count > 0 Then
                obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & obs.Current("itemID").ToString, -100)
                fillvalueOnNavigation()
                ' The grid follows the navigator only outside edit mode.
                If oAEM1.editmode = False Then
                    DataGridView1.GoRow("hID", RecNavigator1.IdCur)
                End If

                obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE JournalID = " & _myJournalID.ToString, -100)
            Else
                ' With no lines, the WHERE 1 = 0 queries bind empty tables that still carry the
                ' expected columns.
                obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0", -100)
                obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE 1 = 0", -100)

            End If
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the display-only amounts for the current line. Positive discount percentages are
    ''' flipped negative, so every discount amount comes out as a negative figure.
    ''' </summary>
    Private Sub fillvalueOnNavigation()
        If obs.Count > 0 Then
            ' Bill amount is quantity times bill rate, e.g. 10 * 50 = 500.
            txtBillAmount.Text = obs.Current("qty") * obs.Current("billRate")

            If txtIDiscPer.Value > 0 Then
                ' After the flip, the amount is worked from the control's value. For example, 5
                ' percent becomes -5, and on 500 the item discount is -5 * 500 * 0.01 = -25.
                txtIDiscPer.Text = txtIDiscPer.Value * -1
                txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
            Else

                txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
            End If
            ' When TradeDisAfterIdisSales is set, the trade discount applies to the bill already
            ' reduced by the item discount. For example, 2 percent on 500 - 25 gives -9.5;
            ' otherwise 2 percent on 500 gives -10.
            If oOPTION1.TradeDisAfterIdisSales Then

                If txtTDiscPer.Value > 0 Then
                    txtTDiscPer.Text = txtTDiscPer.Value * -1
                    txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01
                Else

                    txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01
                End If

            Else
                If txtTDiscPer.Value > 0 Then
                    txtTDiscPer.Text = txtTDiscPer.Value * -1
                    txtTdiscAmt.Text = (txtTDiscPer.Value * txtBillAmount.Value) * 0.01
                Else

                    txtTdiscAmt.Text = (txtTDiscPer.Value * txtBillAmount.Value) * 0.01
                End If
            End If

            ' Total discount adds the item and trade amounts to the extra discount as entered, so
            ' its sign depends on how the extra discount was keyed.
            txtTotDiscAmt.Text = txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value
            ' Gross profit is (net trade rate - purchase rate) * total quantity, e.g. (60 - 45) *
            ' 10 = 150.
            txtGrossProfit.Text = (txtNetTradeRate.Value - TxtPrate.Value) * txtTotQty.Value
            lblUnitDescription.Text = "[ " + obs1.Current("PurchaseUnit").ToString.Trim + " of  " + Decimal.ToInt32(CDec(obs1.Current("ConversionRatio"))).ToString.Trim + "  " + obs1.Current("SaleUnit").ToString.Trim + " ]"

        Else
            ' With no current line, the derived amount boxes are zeroed.
            txtBillAmount.Text = Convert.ToDouble(0.0)
            txtGrossProfit.Text = Convert.ToDouble(0.0)
            txtIDiscAmt.Text = Convert.ToInt32(0)
            txtTdiscAmt.Text = Convert.ToInt32(0)
            txtTotDiscAmt.Text = Convert.ToInt32(0)
        End If

    End Sub

    ''' <summary>
    ''' Clicking a grid cell moves the navigator to that row's hID. Header clicks (row -1) and rows
    ''' whose hID is not positive are ignored.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

        Try
            If e.RowIndex = -1 Then Exit Sub
            Dim Xhid = DataGridView1.CurrentRow.Cells("hID").Value
            If Xhid > 0 Then
                With RecNavigator1
                    .GotoID(Xhid)
                End With
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Keeps the trade discount value present when focus arrives, so the Validating handler can
    ''' detect an actual change.
    ''' </summary>
    Private Sub txtTDiscPer_GotFocus(sender As Object, e As EventArgs) Handles txtTDiscPer.GotFocus
        Try
            TradeDiscBeforeChange = txtTDiscPer.Value
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try

    End Sub

    Private Sub txtTDiscPer_Validating(sender As Object, e As CancelEventArgs) Handles txtTDiscPer.Validating
        Try
            ' Only a changed trade discount prompts for a discount type. The choice read from the
            ' dialog is stored in myTradeDisc.
            If txtTDiscPer.Value <> TradeDiscBeforeChange Then

                Dim XfrmChoiceDiscountType As New frmChoiceDiscountType
                XfrmChoiceDiscountType.ShowDialog()
                XfrmChoiceDiscountType.Dispose()
                myTradeDisc = XfrmChoiceDiscountType.myChoice

                Me.Focus()
            End If

        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the item discount value present when focus arrives, in IDiscBeforeChange.
    ''' </summary>
    Private Sub txtIDiscPer_GotFocus(sender As Object, e As EventArgs) Handles txtIDiscPer.GotFocus
        Try
            IDiscBeforeChange = txtIDiscPer.Value
        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try

    End Sub
End Class
End Namespace
