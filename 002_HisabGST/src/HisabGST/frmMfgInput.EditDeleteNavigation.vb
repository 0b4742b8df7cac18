' Handles editing, deleting and browsing the item lines of one manufacturing-input journal,
' identified by _myHguid and _myJournalID. The current line comes from obs, its item master row
' from obs1 and its ledger row from obsItemLedger. Saving turns those rows and the form's entry
' boxes into parameters for usp_UpdateItemTran, then reloads the line grid and the journal totals.
' Navigation through RecNavigator1 reloads obs1 and the totals and recomputes the derived
' discount, profit and purchase-rate boxes through fillvalueOnNavigation, which the after-delete
' handler also calls.
Imports HisabSys
Imports HisabGstES

Imports HisabSys.AEM
Imports HisabSys.MyError

Imports HisabSys.oLIB
Imports HisabSys.oLIB.Fields
Namespace HisabGST
Partial Public Class frmMfgInput
    Inherits oFormBase

#Region ":: AEM Action =================>"
    ''' <summary>
    ''' Builds one parameter per column of the item line, runs usp_UpdateItemTran, and then
    ''' refreshes the grid, the totals, the grid position and the three discount charts. Any
    ''' exception is passed to ViewSingle, so a failed save leaves the grid and totals as they were
    ''' before.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            Dim prmList As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)

            Dim prmHid As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current("hID"), ParameterDirection.Input)
            ' The journal GUID ties this line to the open journal, and the grid reload below
            ' filters on the same value.
            Dim prmGuid As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)
            Dim prmItemID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, obs.Current("ItemID"), ParameterDirection.Input)
            ' Some values are fixed for this form rather than taken from the entry boxes: an empty
            ' barcode, and, further down, dr_side 0, is_memo 0, empty remarks, isvalid 1, itemtype
            ' 2 and EDamt 0.
            Dim prmBarcode As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim prmBatch As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString, ParameterDirection.Input)
            Dim prmMyBatch As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, txtMyBatch.Text.ToString, ParameterDirection.Input)
            ' Declared as Object because either branch below assigns the result of MkParam to it.
            Dim prmExpdt As Object
            If Me.dtExpDt.IsEmpty Then
                ' When no expiry date is entered, a database NULL is sent instead of a date.
                prmExpdt = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                prmExpdt = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString, ParameterDirection.Input)
            End If
            Dim prmqty As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim prmFreeqty As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value, ParameterDirection.Input)
            Dim prmTotqty As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            ' The sale quantity and the billed quantity both take the total quantity, and the bill
            ' unit repeats the sale unit from the item row.
            Dim prmtotSaleqty As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim prmSaleUnit As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString, ParameterDirection.Input)
            Dim prmbillqty As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim prmbillUnit As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString, ParameterDirection.Input)
            Dim prmbillRate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            ' Val makes the tax-rate value numeric before it is sent. @PrevRate below carries the
            ' same net trade rate.
            Dim prmTaxRate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, Val(txtNetTradeRate.Value), ParameterDirection.Input)
            Dim prmPrate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, TxtPrate.Value, ParameterDirection.Input)
            Dim prmMrpAll As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input)

            ' Takes the tax out of the all-inclusive MRP. For example, an MRP of 118 with an 18
            ' percent tax gives 118 * 100 / 118 = 100.
            Dim prmMrpBeforeTax As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, (txtMrpAll.Value * 100) / (100 + TxtTaxPercent.Value), ParameterDirection.Input)


            Dim prmIdiscPercent As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value, ParameterDirection.Input)
            Dim prmTradeDiscPercent As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value, ParameterDirection.Input)
            Dim prmSplDiscAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, TxtExtraDiscount.Value, ParameterDirection.Input)
            Dim prmTaxID As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Int, cboTaxPercent.SelectedValue.ToString, ParameterDirection.Input)
            ' These two bits come from the purchase options, not from the form: whether tax is
            ' charged after discount and whether it is charged on free quantity.
            Dim prmTaxAfterDisc As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscPurchase, ParameterDirection.Input)
            Dim prmTaxonFree As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreePurchase, ParameterDirection.Input)
            Dim prmTaxPercent As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value, ParameterDirection.Input)
            Dim prmTaxAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value, ParameterDirection.Input)
            Dim prmCst As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value, ParameterDirection.Input)
            Dim prmgross As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value, ParameterDirection.Input)
            Dim prmNccdPercent As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, txtNccdPercent.Value, ParameterDirection.Input)
            Dim prmNccdAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, txtNccdAmt.Value, ParameterDirection.Input)
            Dim prmCESSPercent As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)
            ' The trade rate sent is the bill rate.
            Dim prmTradeRate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim prmNetTradeRate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim prmNetRate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim prmPrevRate As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim prmTaxableAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, TxtTaxableAmt.Value, ParameterDirection.Input)
            Dim prmNetAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input)
            ' The bin is taken from the current ledger row, so obsItemLedger must be positioned on
            ' this line before saving.
            Dim prmBinId As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, obsItemLedger.Current("BinID"), ParameterDirection.Input)
            Dim prmDr_side As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim prmEdituser As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, update_by, ParameterDirection.Input)
            Dim prmIsMemo As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim prmCessAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value, ParameterDirection.Input)
            Dim prmRemarks As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@remarks", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim prmReferance As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@referance", SqlDbType.VarChar, Me.myReferance, ParameterDirection.Input)
            Dim prmIsValid As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)
            Dim prmItmType As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)
            ' The @Excise parameter carries the hidden discount value.
            Dim prmHiddenDisc As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, TxtHiddenDiscount.Value, ParameterDirection.Input)
            Dim prmEdAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmAddlCessRt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value, ParameterDirection.Input)
            Dim prmAddlCessAmt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value, ParameterDirection.Input)

            ' The list is read back by position after the call, so the order of these Add calls
            ' must stay the same.
            prmList.Add(prmHid)
            prmList.Add(prmGuid)
            prmList.Add(prmItemID)
            prmList.Add(prmBarcode)
            prmList.Add(prmBatch)
            prmList.Add(prmMyBatch)
            prmList.Add(prmExpdt)
            prmList.Add(prmqty)
            prmList.Add(prmFreeqty)
            prmList.Add(prmTotqty)
            prmList.Add(prmtotSaleqty)
            prmList.Add(prmSaleUnit)
            prmList.Add(prmbillqty)
            prmList.Add(prmbillUnit)
            prmList.Add(prmbillRate)
            prmList.Add(prmTaxRate)
            prmList.Add(prmPrate)
            prmList.Add(prmMrpAll)
            prmList.Add(prmMrpBeforeTax)

            prmList.Add(prmIdiscPercent)
            prmList.Add(prmTradeDiscPercent)
            prmList.Add(prmSplDiscAmt)

            prmList.Add(prmTaxID)
            prmList.Add(prmTaxAfterDisc)
            prmList.Add(prmTaxonFree)
            prmList.Add(prmTaxPercent)
            prmList.Add(prmTaxAmt)
            prmList.Add(prmCst)
            prmList.Add(prmgross)
            prmList.Add(prmNccdPercent)
            prmList.Add(prmNccdAmt)
            prmList.Add(prmCESSPercent)
            prmList.Add(prmTradeRate)
            prmList.Add(prmNetTradeRate)
            prmList.Add(prmNetRate)
            prmList.Add(prmPrevRate)
            prmList.Add(prmTaxableAmt)
            prmList.Add(prmNetAmt)
            prmList.Add(prmBinId)
            prmList.Add(prmDr_side)
            prmList.Add(prmEdituser)
            prmList.Add(prmIsMemo)
            prmList.Add(prmCessAmt)
            prmList.Add(prmRemarks)
            prmList.Add(prmReferance)
            prmList.Add(prmIsValid)
            prmList.Add(prmItmType)
            prmList.Add(prmHiddenDisc)
            prmList.Add(prmEdAmt)
            prmList.Add(prmAddlCessRt)
            prmList.Add(prmAddlCessAmt)

            DataMaster.oSQL.Paramertic.RunStored("usp_UpdateItemTran", eConnString.BussinessOrData, prmList, -100)
            ' After the procedure runs, a first entry equal to SqlBoolean.False causes the value
            ' of the third entry to be shown in a message box.
            If prmList(0).SqlValue = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(prmList(2).Value.ToString)
            Else
            End If

            ' Reloads the line grid with the journal's lines where dr_side is 0, ordered by hID.
            ' The save above always sends dr_side 0, so the edited line stays in this list.
            DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE dr_side = 0 and journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData, -100)

            obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE JournalID = " & Me._myJournalID.ToString, -100)

            ' Puts the grid back on the record the navigator is showing, because rebinding the
            ' grid moves its current row.
            DataGridView1.goRow("hid", RecNavigator1.IdCur)

            InsertUpdateTradeDiscChart()
            InsertUpdateItemDiscChart()
            InsertUpdateHiddenDiscChart()

            btnAdd.Select()
            btnAdd.Focus()

        Catch ex As Exception
            ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation, deletes the ItemTran row with the current hID, and restores Esc and
    ''' the Exit button as the form's cancel actions.
    ''' </summary>
    Private Sub oAEM1_OnDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try
            oLIB.Msg.FontSize = 12.0!
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)

            If Msg.Show("Want to delete this record ?", "Items", oLIB.Msg.eMsgBtns.YesNO, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button1) = eYesNoANS.Yes Then
                Dim tbl As String = "ItemTran"
                ' GetExpr builds the numeric hID condition that DeleteCommand uses to choose the
                ' row.
                Dim Fld As String = GetExpr("hID", obs.Current("hID").ToString, eDataType.Numeric)
                DataMaster.oSQL.Run.DeleteCommand(tbl, Fld, eConnString.BussinessOrData)
            Else
                ' Answering No sets e.Cancel so the handler reports that the delete did not
                ' happen. The grid is still reloaded below.
                e.Cancel = True
            End If

            DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE dr_side = 0 and journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY hID", eConnString.BussinessOrData, -100)

            Me.CancelButton = Me.btnExit
            Me.oAEM1.CancelByEsc = True
            btnDelete.Select()
        Catch ex As Exception
            ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' After a delete, the navigator is refreshed first so that fillvalueOnNavigation reads the row
    ''' that now follows.
    ''' </summary>
    Private Sub oAEM1_AfterDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.AfterDel
        RecNavigator1.DeRefresh()
        fillvalueOnNavigation()
    End Sub

    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Copies the unit, conversion ratio and tax settings of the selected item from obs1 into the
    ''' form. It stops early and cancels the current action when the item has no TaxID.
    ''' </summary>
    Private Sub tagItems()
        Try
            lnConversionRatio = obs1.Current("ConversionRatio")
            lblUnit.Text = obs1.Current("SaleUnit").ToString
            If IsDBNull(obs1.Current("TaxID")) Then
                MessageBox.Show("The item has no tax, please update.")
                ' The action is cancelled before any tax field is set, so the form never holds a
                ' line without a tax.
                Me.oAEM1.PerformCancel()
                Me.Focus()
                btnAdd.Select()
                Exit Sub
            End If

            cboTaxPercent.SelectedValue = obs1.Current("TaxID")
            TxtTaxPercent.Text = obs1.Current("taxpercent")
            ' A NULL NCCD or cess percent is shown as 0, so later arithmetic on these boxes does
            ' not meet DBNull.
            If IsDBNull(obs1.Current("nccd")) Then
                txtNccdPercent.Text = 0
            Else
                txtNccdPercent.Text = obs1.Current("nccd")
            End If

            If IsDBNull(obs1.Current("cess")) Then
                txtCessPercent.Text = 0
            Else
                txtCessPercent.Text = obs1.Current("cess")
            End If

            ' Net purchase rate is the purchase rate plus its tax. For example, a rate of 100 at
            ' 18 percent gives 100 + 100 * 18 * 0.01 = 118.
            TxtNetPurchaseRate.Text = Convert.ToDouble(TxtPrate.Value) + Convert.ToDouble(TxtPrate.Value) * TxtTaxPercent.Text * 0.01
        Catch ex As Exception
            ViewSingle(ex, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Runs after each move of RecNavigator1 and reloads the item row and the journal totals for
    ''' the new position.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If Me.obs.Count > 0 Then
                ' The item master row is looked up by the line's itemID and not by the line's own
                ' hID.
                Me.obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & obs.Current("itemID").ToString, -100)
                fillvalueOnNavigation()
                ' While edit mode is on, the grid is not moved to the navigator's record.
                If Not Me.oAEM1.editmode Then
                    DataGridView1.goRow("hID", RecNavigator1.IdCur)
                End If

                Me.obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE JournalID = " & Me._myJournalID.ToString, -100)
            Else
                ' With no lines left, the WHERE 1 = 0 queries bind empty results that have the
                ' usual columns, so controls bound to obs1 and obsTotal show blanks.
                Me.obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0", -100)
                Me.obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE 1 = 0", -100)
            End If
        Catch ex As Exception
            ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the boxes that are not stored: bill amount, discount amounts, gross profit and
    ''' net purchase rate. With no lines, it sets them all to zero.
    ''' </summary>
    Private Sub fillvalueOnNavigation()
        If obs.Count > 0 Then
            ' Bill amount is quantity times bill rate, for example 10 * 50 = 500.
            txtBillAmount.Text = obs.Current("qty") * obs.Current("billRate")

            ' A positive discount percent is turned negative first, so discounts are always held
            ' and summed as negative amounts. For example, 5 becomes -5, and -5 * 500 * 0.01 gives
            ' -25.
            If txtIDiscPer.Value > 0 Then
                txtIDiscPer.Text = -1 * txtIDiscPer.Value
                txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
            Else
                txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value) * 0.01
            End If

            ' When this option is on, the trade discount applies to the bill amount after the item
            ' discount. For example, -2 percent of (500 - 25) gives -9.5; when it is off, it gives
            ' -10 on 500.
            If oOPTION1.TradeDisAfterIdisSales Then
                If txtTDiscPer.Value > 0 Then
                    txtTDiscPer.Text = -1 * txtTDiscPer.Value
                    txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01
                Else
                    txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) * 0.01
                End If
            Else
                If txtTDiscPer.Value > 0 Then
                    txtTDiscPer.Text = -1 * txtTDiscPer.Value
                    txtTdiscAmt.Text = (txtTDiscPer.Value * txtBillAmount.Value) * 0.01
                Else
                    txtTdiscAmt.Text = (txtTDiscPer.Value * txtBillAmount.Value) * 0.01
                End If
            End If

            ' The extra discount is added as it stands, so its sign decides whether it lowers or
            ' raises the total discount.
            txtTotDiscAmt.Text = txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value
            ' Gross profit is the net trade rate minus the purchase rate, times the total
            ' quantity.
            txtGrossProfit.Text = (txtNetTradeRate.Value - TxtPrate.Value) * txtTotQty.Value
            TxtNetPurchaseRate.Text = Convert.ToDouble(TxtPrate.Value) + Convert.ToDouble(TxtPrate.Value) * TxtTaxPercent.Text * 0.01
        Else
            txtBillAmount.Text = 0.0
            txtGrossProfit.Text = 0.0
            txtIDiscAmt.Text = 0
            txtTdiscAmt.Text = 0
            txtTotDiscAmt.Text = 0
            TxtNetPurchaseRate.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' A click on a grid cell moves the navigator to that line, which in turn fires
    ''' AfterNavigation.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Try
            ' Row index -1 is the header row, which has no hID.
            If e.RowIndex = -1 Then Exit Sub
            Dim myHid As Object = DataGridView1.CurrentRow.Cells("hID").Value
            ' Only a positive hID is followed. An empty or new row has no such id.
            If myHid > 0 Then
                With Me.RecNavigator1
                    .GotoID(myHid)
                End With
            End If
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Records the trade discount percent when the box gains focus, so Validating can tell whether
    ''' the user changed it.
    ''' </summary>
    Private Sub txtTDiscPer_GotFocus(sender As Object, e As System.EventArgs) Handles txtTDiscPer.GotFocus

        Try
            TradeDiscBeforeChange = txtTDiscPer.Value
        Catch ex As Exception
            ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub txtTDiscPer_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTDiscPer.Validating
        Try
            ' The discount-type dialog opens only when the value differs from the one recorded on
            ' focus, and myTradeDisc takes the choice read from it once it closes.
            If txtTDiscPer.Value <> TradeDiscBeforeChange Then
                Dim frm As New frmChoiceDiscountType
                frm.ShowDialog()
                frm.Dispose()
                myTradeDisc = frm.myChoice
                Me.Focus()
            End If
        Catch ex As Exception
            ViewSingle(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Records the item discount percent into IDiscBeforeChange when the box gains focus.
    ''' </summary>
    Private Sub txtIDiscPer_GotFocus(sender As Object, e As System.EventArgs) Handles txtIDiscPer.GotFocus
        Try
            IDiscBeforeChange = txtIDiscPer.Value
        Catch ex As Exception
            ViewSingle(ex, Nothing)
        End Try
    End Sub
End Class
End Namespace
