' Supports editing, deleting and browsing the item lines of one journal on an entry form. oAEM1
' raises the save, delete and after-delete events: a save sends every line value to
' usp_UpdateItemTran, and a delete removes one ItemTran row after the user confirms. Each of these
' then reloads the grid, which is filtered by _myHguid. RecNavigator1 tracks the current line:
' after each move it reloads that line's item master into obs1, reloads the totals by _myJournalID
' and recomputes the discount and profit boxes through fillvalueOnNavigation. Both journal keys
' must be set before any of these handlers run. The two discount-percent boxes record their value
' on focus, and ask for a discount type only when leaving them with a changed value.
Imports HisabSys
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports HisabGST.HisabError
Imports System.Windows.Forms

Namespace HisabGST
Partial Public Class GaldatecUnsignedDiscount
    Inherits oFormBase


    ''' <summary>
    ''' Builds one parameter per column of the current line from the form's controls and the item
    ''' row in obs1, then runs usp_UpdateItemTran. Setting e.Cancel = True tells oAEM1 to cancel the
    ''' save, either when the procedure reports failure or when any step throws.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            Dim obr As List(Of SqlClient.SqlParameter)
            ' The list already holds entries before the ones added below. After the procedure
            ' runs, item 0 is read as a success flag and item 2 as a message, so nothing may be
            ' inserted ahead of them.
            obr = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            Dim hID As SqlParameter
            ' The key of the row being updated comes from obs.Current, the line the navigator is
            ' on, not from the grid selection.
            hID = DataMaster.oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current("hID"), ParameterDirection.Input)
            Dim journalguid As SqlParameter
            journalguid = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)
            Dim ItemID As SqlParameter
            ItemID = DataMaster.oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, obs.Current("ItemID"), ParameterDirection.Input)
            Dim barcodeID As SqlParameter
            barcodeID = DataMaster.oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim batch As SqlParameter
            batch = DataMaster.oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString, ParameterDirection.Input)
            Dim myBatchnum As SqlParameter
            myBatchnum = DataMaster.oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, txtMyBatch.Text.ToString, ParameterDirection.Input)
            Dim exp As SqlParameter
            ' An empty picker sends SQL NULL. Otherwise the date goes as its long-date text, which
            ' the provider must convert back to a Date using the current culture's format.
            If dtExpDt.IsEmpty = True Then
                exp = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                exp = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString, ParameterDirection.Input)
            End If
            Dim qty As SqlParameter
            qty = DataMaster.oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim freeqty As SqlParameter
            freeqty = DataMaster.oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value, ParameterDirection.Input)
            Dim totqty As SqlParameter
            ' Total quantity, total sale quantity and bill quantity all take the same txtTotQty
            ' value. Sale unit and bill unit both take the item's SaleUnitID from obs1.
            totqty = DataMaster.oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim totSaleQty As SqlParameter
            totSaleQty = DataMaster.oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim SaleUnitID As SqlParameter
            SaleUnitID = DataMaster.oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString, ParameterDirection.Input)
            Dim billqty As SqlParameter
            billqty = DataMaster.oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim billUnitID As SqlParameter
            billUnitID = DataMaster.oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString, ParameterDirection.Input)
            Dim billrate As SqlParameter
            billrate = DataMaster.oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim trate As SqlParameter
            ' TaxRate, NetTradeRate and PrevRate all take the net trade rate box. Here it passes
            ' through Val first.
            trate = DataMaster.oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, Val(txtNetTradeRate.Value), ParameterDirection.Input)
            Dim prate As SqlParameter
            prate = DataMaster.oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, TxtPrate.Value, ParameterDirection.Input)
            Dim mrpall As SqlParameter
            mrpall = DataMaster.oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input)
            Dim mrpbeforeTax As SqlParameter
            ' Backs tax out of the tax-inclusive MRP. For example, an MRP of 118 at 18% gives 118
            ' * 100 / 118 = 100.
            mrpbeforeTax = DataMaster.oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, (txtMrpAll.Value * 100) / (100 + TxtTaxPercent.Value), ParameterDirection.Input)
            Dim idiscp As SqlParameter
            idiscp = DataMaster.oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value, ParameterDirection.Input)
            Dim spldiscp As SqlParameter
            spldiscp = DataMaster.oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value, ParameterDirection.Input)
            Dim spldiscamt As SqlParameter
            spldiscamt = DataMaster.oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, TxtExtraDiscount.Value, ParameterDirection.Input)
            Dim taxid As SqlParameter
            taxid = DataMaster.oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Int, cboTaxPercent.SelectedValue.ToString, ParameterDirection.Input)
            'added on 25.08.18
            Dim taxafterdiscact As SqlParameter
            ' Both tax flags come from the purchase options in oOPTION1 on every save, not from
            ' the stored line.
            taxafterdiscact = DataMaster.oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscPurchase, ParameterDirection.Input)
            Dim taxonfreeact As SqlParameter
            taxonfreeact = DataMaster.oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreePurchase, ParameterDirection.Input)
            Dim rt As SqlParameter
            rt = DataMaster.oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value, ParameterDirection.Input)
            Dim amnt As SqlParameter
            amnt = DataMaster.oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value, ParameterDirection.Input)
            Dim cst_rt As SqlParameter
            cst_rt = DataMaster.oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value, ParameterDirection.Input)
            Dim gross_amt As SqlParameter
            gross_amt = DataMaster.oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value, ParameterDirection.Input)
            Dim nccdp As SqlParameter
            nccdp = DataMaster.oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, txtNccdPercent.Value, ParameterDirection.Input)
            Dim nccdamt As SqlParameter
            nccdamt = DataMaster.oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, txtNccdAmt.Value, ParameterDirection.Input)
            Dim cess As SqlParameter
            cess = DataMaster.oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)
            Dim MRP As SqlParameter
            ' TradeRate receives the bill rate, the same value as @billRate.
            MRP = DataMaster.oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim nettraderate As SqlParameter
            nettraderate = DataMaster.oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim netrate As SqlParameter
            netrate = DataMaster.oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim prevrate As SqlParameter
            prevrate = DataMaster.oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim taxableamt As SqlParameter
            taxableamt = DataMaster.oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, TxtTaxableAmt.Value, ParameterDirection.Input)
            Dim netamt As SqlParameter
            netamt = DataMaster.oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input)
            Dim binid As SqlParameter
            ' These literals (bin, debit side, memo flag, validity and item type) are the same on
            ' every save and are never read from the form.
            binid = DataMaster.oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, 78, ParameterDirection.Input)
            Dim dr As SqlParameter
            dr = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim userid As SqlParameter
            ' The editing user comes from oLIB.update_by.
            userid = DataMaster.oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input)
            Dim is_memo As SqlParameter
            is_memo = DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)

            Dim CessAmt As SqlParameter
            CessAmt = DataMaster.oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value, ParameterDirection.Input)
            Dim remarks As SqlParameter
            remarks = DataMaster.oSQL.Paramertic.MkParam("@remarks", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim referance As SqlParameter
            ' The reference is taken from the form's myReferance field.
            referance = DataMaster.oSQL.Paramertic.MkParam("@referance", SqlDbType.VarChar, myReferance, ParameterDirection.Input)
            Dim isvalid As SqlParameter
            isvalid = DataMaster.oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)
            Dim rowtype As SqlParameter
            rowtype = DataMaster.oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)


            Dim AddlcessRt As SqlParameter
            AddlcessRt = DataMaster.oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value, ParameterDirection.Input)

            Dim AddlcessAmt As SqlParameter
            AddlcessAmt = DataMaster.oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value, ParameterDirection.Input)
            obr.Add(hID)
            obr.Add(journalguid)
            obr.Add(ItemID)
            obr.Add(barcodeID)
            obr.Add(batch)
            obr.Add(myBatchnum)
            obr.Add(exp)
            obr.Add(qty)
            obr.Add(freeqty)
            obr.Add(totqty)
            obr.Add(totSaleQty)
            obr.Add(SaleUnitID)
            obr.Add(billqty)
            obr.Add(billUnitID)
            obr.Add(billrate)
            obr.Add(trate)
            obr.Add(prate)
            obr.Add(mrpall)
            obr.Add(mrpbeforeTax)
            obr.Add(idiscp)
            obr.Add(spldiscp)
            obr.Add(spldiscamt)
            obr.Add(taxid)
            obr.Add(taxafterdiscact)
            obr.Add(taxonfreeact)
            obr.Add(rt)
            obr.Add(amnt)
            obr.Add(cst_rt)
            obr.Add(gross_amt)
            obr.Add(nccdp)
            obr.Add(nccdamt)
            obr.Add(cess)
            obr.Add(MRP)
            obr.Add(nettraderate)
            obr.Add(netrate)
            obr.Add(prevrate)
            obr.Add(taxableamt)
            obr.Add(netamt)
            obr.Add(binid)
            obr.Add(dr)
            obr.Add(userid)
            obr.Add(is_memo)
            obr.Add(CessAmt)
            obr.Add(remarks)
            obr.Add(referance)
            obr.Add(isvalid)
            obr.Add(rowtype)
            obr.Add(AddlcessRt)
            obr.Add(AddlcessAmt)
            DataMaster.oSQL.Paramertic.RunStored("usp_UpdateItemTran", eConnString.BussinessOrData, obr)
            ' SqlBoolean equality yields SqlBoolean, so a NULL flag gives NULL rather than True.
            ' In that case the failure branch is skipped and no message is shown. The refresh
            ' below runs even after a reported failure.
            If CType(obr.Item(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(obr.Item(2).Value.ToString)
                e.Cancel = True
            End If
            ' The grid is reloaded from the database for this journal GUID, ordered by hID. The
            ' GUID is passed through oLIB.Strings.ToSave before it is concatenated into the SQL
            ' text.
            DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData)
            ' Totals are keyed by _myJournalID, not by the GUID used for the grid.
            obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE JournalID = " & _myJournalID.ToString)
            ' Reselects the grid row whose hID matches the navigator's current ID, because
            ' reloading the source resets the selection.
            DataGridView1.GoRow("hid", RecNavigator1.IdCur)
            ' Both discount charts are rewritten after every save, whether or not the procedure
            ' succeeded.
            Me.InsertUpdateTradeDiscChart()
            Me.InsertUpdateItemDiscChart()
            btnAdd.Select()
            btnAdd.Focus()
        Catch ex As Exception
            clsCommon.ShowError(ex)
            e.Cancel = True
        End Try
    End Sub
    ''' <summary>
    ''' Asks for confirmation with the second button, "No", as the default. Yes deletes the ItemTran
    ''' row whose hID is on obs.Current; No cancels through e.Cancel. The grid is reloaded in both
    ''' cases.
    ''' </summary>
    Private Sub oAEM1_OnDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            If oLIB.Msg.Show("Want to delete this record ?", "Items", oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button2) = eYesNoANS.YES Then
                DataMaster.oSQL.Run.DeleteCommand("ItemTran", oLIB.GetExpr("hID", obs.Current("hID").ToString), eConnString.BussinessOrData)
            Else : e.Cancel = True
            End If
            DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData)
            ' Gives the Escape key back to the exit button and to oAEM1's own cancel.
            Me.CancelButton = Me.btnExit
            oAEM1.CancelByEsc = True
            Me.btnDelete.Select()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' The navigator is refreshed first, so obs points at a remaining line before the boxes are
    ''' recomputed. If no line remains, fillvalueOnNavigation zeroes them.
    ''' </summary>
    Private Sub oAEM1_AfterDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.AfterDel
        RecNavigator1.DeRefresh()

        Call fillvalueOnNavigation()
    End Sub
    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the unit, conversion ratio, tax, NCCD and cess of the item in obs1 into the form.
    ''' </summary>
    Private Sub tagItems()
        Try
            lnConversionRatio = obs1.Current("ConversionRatio")
            lblUnit.Text = obs1.Current("SaleUnit").ToString
            ' An item without a TaxID cancels the current add or edit and returns. In that case
            ' the tax, NCCD and cess boxes are not filled.
            If IsDBNull(obs1.Current("TaxID")) = True Then
                MessageBox.Show("The item has no tax, please update.")
                oAEM1.PerformCancel()
                Me.Focus()
                btnAdd.Select()
                Exit Sub
            Else
                cboTaxPercent.SelectedValue = obs1.Current("TaxID")
            End If


            ' taxpercent is not checked for DBNull, unlike nccd and cess below. A null value here
            ' goes to the catch and is shown as an error.
            TxtTaxPercent.Text = obs1.Current("taxpercent")

            ' A missing NCCD or cess rate becomes 0.
            If IsDBNull(obs1.Current("nccd")) = True Then
                Me.txtNccdPercent.Text = 0
            Else
                Me.txtNccdPercent.Text = obs1.Current("nccd")
            End If


            If IsDBNull(obs1.Current("cess")) = True Then
                Me.txtCessPercent.Text = 0
            Else
                Me.txtCessPercent.Text = obs1.Current("cess")
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after every move of RecNavigator1. If lines exist, it loads the item row for the
    ''' current line and recomputes the derived boxes. The grid selection is moved only outside edit
    ''' mode. The totals are then reloaded.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then
                ' The item ID is concatenated directly into the query text.
                obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & obs.Current("itemID").ToString)
                fillvalueOnNavigation()
                If oAEM1.editmode = False Then DataGridView1.GoRow("hID", RecNavigator1.IdCur)
                obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE JournalID = " & _myJournalID.ToString)

            Else
                ' WHERE 1 = 0 returns the column layout with no rows, so bindings to obs1 and
                ' obsTotal stay valid but show nothing.
                obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0")
                obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE 1 = 0")
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes display-only amounts from the current line and the discount boxes. Nothing is
    ''' written to the database here.
    ''' </summary>
    Private Sub fillvalueOnNavigation()
        If obs.Count > 0 Then
            ' Bill amount is qty times billRate from the stored line. For example, qty 10 at 50
            ' gives 500.
            txtBillAmount.Text = obs.Current("qty") * obs.Current("billRate")
            ' A positive percentage is written back to its own box; zero or below skips that. Both
            ' branches use the same formula: 5% of 500 gives 5 * 500 * 0.01 = 25.
            If txtIDiscPer.Value > 0 Then
                txtIDiscPer.Text = txtIDiscPer.Value
                txtIDiscAmt.Text = Convert.ToDouble(txtIDiscPer.Value * txtBillAmount.Value) * 0.01
            Else
                txtIDiscAmt.Text = Convert.ToDouble(txtIDiscPer.Value * txtBillAmount.Value) * 0.01
            End If


            ' With the trade-after-item option set, the base for the trade discount is the bill
            ' amount plus the item discount amount. At 2%, that is 2 * (500 + 25) * 0.01 = 10.5;
            ' without the option it is 2 * 500 * 0.01 = 10.
            If oOPTION1.TradeDisAfterIdisSales = True Then
                If txtTDiscPer.Value > 0 Then
                    txtTDiscPer.Text = txtTDiscPer.Value
                    txtTdiscAmt.Text = Convert.ToDouble(txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01
                Else
                    txtTdiscAmt.Text = Convert.ToDouble(txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01

                End If
            Else
                If txtTDiscPer.Value > 0 Then
                    txtTDiscPer.Text = txtTDiscPer.Value
                    txtTdiscAmt.Text = Convert.ToDouble(txtTDiscPer.Value * txtBillAmount.Value) * 0.01
                Else
                    txtTdiscAmt.Text = Convert.ToDouble(txtTDiscPer.Value * txtBillAmount.Value) * 0.01

                End If
            End If


            ' Total discount adds the item, trade and extra discounts. With the figures above and
            ' no extra discount, that is 25 + 10.5 = 35.5.
            txtTotDiscAmt.Text = txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value


            ' Gross profit is the margin per unit times the total quantity. A net trade rate of 60
            ' against a purchase rate of 50 on 10 units gives 100.
            txtGrossProfit.Text = (txtNetTradeRate.Value - TxtPrate.Value) * txtTotQty.Value
        Else
            ' With no lines, the derived boxes are zeroed so values from a previous journal do not
            ' remain.
            txtBillAmount.Text = 0.0
            txtGrossProfit.Text = 0.0
            txtIDiscAmt.Text = 0
            txtTdiscAmt.Text = 0
            txtTotDiscAmt.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Clicks on the header row (index -1) are ignored. The hID is read from CurrentRow, not from
    ''' e.RowIndex, and only a positive ID moves the navigator.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Try
            If e.RowIndex = -1 Then Exit Sub
            Dim n As Object = DataGridView1.CurrentRow.Cells("hID").Value
            If n > 0 Then
                With RecNavigator1
                    .GotoID(n)
                End With
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Remembers the trade discount on entry, so that Validating can tell whether the user changed
    ''' it.
    ''' </summary>
    Private Sub txtTDiscPer_GotFocus(sender As Object, e As EventArgs) Handles txtTDiscPer.GotFocus
        Try
            TradeDiscBeforeChange = txtTDiscPer.Value
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only a changed value opens frmChoiceDiscountType modally. The choice is read from myChoice
    ''' after the dialog closes and is stored in myTradeDisc as an integer.
    ''' </summary>
    Private Sub txtTDiscPer_Validating(sender As Object, e As CancelEventArgs) Handles txtTDiscPer.Validating
        Try
            If txtTDiscPer.Value <> TradeDiscBeforeChange Then
                Dim myfrm As frmChoiceDiscountType
                myfrm = New frmChoiceDiscountType
                myfrm.ShowDialog()
                myfrm.Dispose()
                myTradeDisc = CInt(myfrm.myChoice)
                Me.Focus()
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    

    ''' <summary>
    ''' Remembers the item discount on entry, for the comparison in Validating.
    ''' </summary>
    Private Sub txtIDiscPer_GotFocus(sender As Object, e As EventArgs) Handles txtIDiscPer.GotFocus
        Try
            IDiscBeforeChange = txtIDiscPer.Value
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Declared with plain EventArgs, so this handler cannot cancel validation. A changed value
    ''' asks for the item discount type and stores it in myItemDisc.
    ''' </summary>
    Private Sub txtIDiscPer_Validating(sender As Object, e As EventArgs) Handles txtIDiscPer.Validating
        Try
            If txtIDiscPer.Value <> IDiscBeforeChange Then
                'change item discount percentage
                Dim myfrm As frmChoiceItemDiscountType
                myfrm = New frmChoiceItemDiscountType
                myfrm.ShowDialog()
                myfrm.Dispose()
                myItemDisc = CInt(myfrm.myChoice)
                Me.Focus()
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub txtQty_KeyDown(sender As Object, e As KeyEventArgs) Handles txtQty.KeyDown


    End Sub


    ''' <summary>
    ''' Pressing N here treats the bill rate as tax-inclusive. Focus moves to the tax box, all three
    ''' discounts are cleared, and the rate is reduced to its pre-tax value before koto runs.
    ''' </summary>
    Private Sub txtBillRate_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBillRate.KeyDown
        Try
            If e.KeyCode = Keys.N Then
                cboTaxPercent.Focus()
                txtIDiscPer.Text = 0
                txtTDiscPer.Text = 0
                TxtExtraDiscount.Text = 0
                ' Removes both tax and cess from the rate. For example, 112 at 12% tax and 0 cess
                ' gives 112 * 100 / 112 = 100.
                txtBillRate.Text = (txtBillRate.Value * 100) / (100 + TxtTaxPercent.Value + txtCessPercent.Value)
                Call koto()
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
