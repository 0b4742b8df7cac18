' Handles editing, deleting and browsing the item lines of one journal on this form, and works out
' the discount and profit fields shown for the current line. The record controller oAEM1 raises
' the save and delete events, and RecNavigator1 raises AfterNavigation whenever the current line
' changes. After each save, delete or move, the line grid and the totals are reloaded from views
' filtered by _myHguid and _myJournalID. obs holds the current line, obs1 holds that line's item
' row and obsTotal holds the journal totals. Each discount box records its value on GotFocus and
' compares it with the new value in Validating.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports HisabSys
Imports HisabSys.AEM
Imports HisabSys.Msg
Imports HisabSys.DataMaster
Imports HisabSys.oERR
Imports HisabSys.oLIB
Imports HisabSys.oLIB.Strings
Imports HisabSys.oDATE
Imports HisabSys.clsSQL
Imports HisabSys.oCRYSTAL

Imports HisabGST.HisabError
Imports System.Runtime.CompilerServices
Imports HisabSys.eConnString

Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI
Imports System.Drawing.Printing
Imports HisabGST.ModuleMain1



Namespace HisabGST
Partial Public Class GaldatecPositiveDiscount
    Inherits HisabSys.oFormBase

#Region "Record Navigation between Delete, Edit SaveNew"

    Private Sub oAEM1_OnEditSave(sender As Object, e As System.ComponentModel.CancelEventArgs) _
Handles oAEM1.OnEditSave

        Try
            ' Every parameter built below is collected in this list and sent to usp_UpdateItemTran
            ' in the order it is added; the result check after the call reads entries 0 and 2 by
            ' position, so reordering the Add calls changes what that check sees.
            Dim pr As List(Of SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            ' The current line's hID picks the row to update, and the journal GUID ties it to the
            ' voucher open on this form.
            Dim p0 As SqlParameter = oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current("hID"), ParameterDirection.Input)
            Dim p1 As SqlParameter =
           DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)
            Dim p2 As SqlParameter =
            DataMaster.oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, obs.Current("ItemID"), ParameterDirection.Input)
            Dim p2a As SqlParameter =
            DataMaster.oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)

            Dim p2b As SqlParameter =
            DataMaster.oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString,
                                               ParameterDirection.Input)

            Dim p2c As SqlParameter =
            DataMaster.oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, txtMyBatch.Text.ToString,
                                               ParameterDirection.Input)

            Dim p2d As Object

            ' An empty expiry box sends a database NULL; otherwise the date goes as its long date
            ' text and is converted to a SQL date when the parameter is sent.
            If dtExpDt.IsEmpty = True Then

                p2d =
                    DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null,
                                                   ParameterDirection.Input)

            Else
                p2d =
                            DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString,
                                                           ParameterDirection.Input)
            End If

            Dim p3 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim p4 As SqlParameter = oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value, ParameterDirection.Input)
            Dim p5 As SqlParameter = oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)


            ' The sale quantity and, further down, the bill quantity both use the same total
            ' quantity box, so all three quantity columns are saved with one value.
            Dim ps7 As SqlParameter = oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)


            ' The unit comes from the item row in obs1, loaded on navigation, and is used for both
            ' the sale unit and the bill unit.
            Dim ps8 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString, ParameterDirection.Input)

            Dim pf1 As SqlParameter = oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)

            Dim pf2 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString, ParameterDirection.Input)


            Dim p9 As SqlParameter = oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)


            Dim p11 As SqlParameter = oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, Val(txtNetTradeRate.Value),
                                                              ParameterDirection.Input)
            Dim p13 As SqlParameter = oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, TxtPrate.Value, ParameterDirection.Input)
            Dim p14 As SqlParameter = oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input)

            ' Takes the tax out of the tax-inclusive MRP: MRP 118 with 18% tax gives 118 × 100 /
            ' 118 = 100.
            Dim psMRPBeforeTax As SqlParameter = oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, ((txtMrpAll.Value * 100) / (100 + TxtTaxPercent.Value)), ParameterDirection.Input)

            Dim p18 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value,
                                                                         ParameterDirection.Input)
            Dim p19 As SqlParameter =
            DataMaster.oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value,
                                                ParameterDirection.Input)

            Dim p21 As SqlParameter =
            DataMaster.oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, TxtExtraDiscount.Value,
                                                ParameterDirection.Input)
            Dim p23 As SqlParameter =
          oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Int, cboTaxPercent.SelectedValue.ToString, ParameterDirection.Input)
            ' These two flags come from the option settings rather than the form, so the stored
            ' procedure applies the current settings for tax after discount and tax on free
            ' quantity.
            Dim p23ga As SqlParameter =
        oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscPurchase, ParameterDirection.Input)
            Dim p23gb As SqlParameter =
        oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreePurchase, ParameterDirection.Input)

            Dim p24 As SqlParameter = oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value,
                                                              ParameterDirection.Input)
            Dim p26 As SqlParameter = oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value, ParameterDirection.Input)
            Dim p27 As SqlParameter = oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value, ParameterDirection.Input)
            Dim p28 As SqlParameter = oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value, ParameterDirection.Input)
            Dim p28a As SqlParameter = oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, txtNccdPercent.Value, ParameterDirection.Input)
            Dim p28b As SqlParameter = oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, txtNccdAmt.Value, ParameterDirection.Input)
            Dim p29 As SqlParameter = oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)
            ' The trade rate is saved from the same bill rate box as @billRate.
            Dim p31 As SqlParameter = oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            Dim p32 As SqlParameter = oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)

            Dim p32a As SqlParameter = oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)


            Dim p33 As SqlParameter = oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
            Dim p34 As SqlParameter = oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, TxtTaxableAmt.Value,
                                                              ParameterDirection.Input)
            Dim p35 As SqlParameter = oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input)
            ' The bin, side, memo, remarks, validity and item type parameters are fixed values and
            ' do not depend on the line being edited.
            Dim p36 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, 78, ParameterDirection.Input)
            Dim p38 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)

            ' The user ID saved as the editor is read from oLIB.update_by.
            Dim p39 As SqlParameter =
                DataMaster.oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input)
            Dim p40 As SqlParameter =
            DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim p41 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value,
                                                                         ParameterDirection.Input)
            Dim p42 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@remarks", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim p43 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@referance", SqlDbType.VarChar, myReferance, ParameterDirection.Input)
            Dim p44 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)

            Dim p45 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)

            Dim p46 As SqlParameter =
                DataMaster.oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, txtAddlCessRt.Value,
                                                   ParameterDirection.Input)

            Dim p47 As SqlParameter =
              DataMaster.oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, txtAddlCessAmt.Value,
                                                 ParameterDirection.Input)
            pr.Add(p0)
            pr.Add(p1)
            pr.Add(p2)
            pr.Add(p2a)
            pr.Add(p2b)
            pr.Add(p2c)
            pr.Add(p2d)
            pr.Add(p3)
            pr.Add(p4)
            pr.Add(p5)
            pr.Add(ps7)
            pr.Add(ps8)
            pr.Add(pf1)
            pr.Add(pf2)
            pr.Add(p9)
            pr.Add(p11)
            pr.Add(p13)
            pr.Add(p14)
            pr.Add(psMRPBeforeTax)
            pr.Add(p18)
            pr.Add(p19)
            pr.Add(p21)
            pr.Add(p23)
            pr.Add(p23ga)
            pr.Add(p23gb)
            pr.Add(p24)

            pr.Add(p26)
            pr.Add(p27)
            pr.Add(p28)
            pr.Add(p28a)
            pr.Add(p28b)
            pr.Add(p29)
            pr.Add(p31)
            pr.Add(p32)
            pr.Add(p32a)
            pr.Add(p33)
            pr.Add(p34)
            pr.Add(p35)
            pr.Add(p36)
            pr.Add(p38)
            pr.Add(p39)

            pr.Add(p40)
            pr.Add(p41)
            pr.Add(p42)
            pr.Add(p43)
            pr.Add(p44)
            pr.Add(p45)
            pr.Add(p46)
            pr.Add(p47)
            ' Runs against the business data connection; any exception raised here goes to the
            ' Catch block, which reports it and cancels the save.
            DataMaster.oSQL.Paramertic.RunStored("usp_UpdateItemTran", eConnString.BussinessOrData, pr)

            ' A false value in the first parameter shows the third parameter's value to the user
            ' and cancels the save. The grid and totals still reload afterwards.
            If CType(pr(0).SqlValue, System.Data.SqlTypes.SqlBoolean) = System.Data.SqlTypes.SqlBoolean.False Then
                System.Windows.Forms.MessageBox.Show(pr(2).Value.ToString)
                e.Cancel = True
            End If

            ' The grid is rebuilt from the view for this journal's GUID, ordered by hID, so the
            ' saved line shows with its new quantity and amount.
            DataGridView1.DataSource =
            oSQL.openQuery(
              "select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " + ToSave(_myHguid) +
                " ORDER BY hID", eConnString.BussinessOrData)
            ' The totals are read by journal ID rather than GUID.
            obsTotal.DataSource =
                    oSQL.openQuery(
                        "SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE JournalID = " +
                        _myJournalID.ToString)


            ' Reloading the grid resets its position, so the row matching the navigator's current
            ' ID is selected again.
            DataGridView1.GoRow("hid", RecNavigator1.IdCur)
            ' After the reload, the trade discount chart routine runs and then the item discount
            ' chart routine; focus then returns to the Add button.
            InsertUpdateTradeDiscChart()
            InsertUpdateItemDiscChart()
            btnAdd.Select()
            btnAdd.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
            e.Cancel = True
        End Try

    End Sub



    Private Sub oAEM1_OnDel(sender As Object, e As System.ComponentModel.CancelEventArgs) _
Handles oAEM1.OnDel
        Try
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            ' Answering Yes deletes the row; any other answer only cancels the delete event.
            If oLIB.Msg.Show("Want to delete this record ?", "Items", Msg.eMsgBtns.YesNo, Msg.eMsgIcon.Question,
                             Msg.eMsgBtnDefault.Button1) =
    eYesNoANS.Yes Then

                Dim Stable As String = "ItemTran"

                ' The filter is built from the current line's hID as a numeric expression, so only
                ' that one ItemTran row is removed.
                Dim sExpr As String = oLIB.GetExpr("hID", obs.Current("hID").ToString, eDataType.Numeric)
                DataMaster.oSQL.Run.DeleteCommand(Stable, sExpr, eConnString.BussinessOrData)
            Else
                e.Cancel = True
            End If

            ' The grid is reloaded whether or not the user confirmed, so it always matches the
            ' table after this event.
            DataGridView1.DataSource =
            oSQL.openQuery(
                        "select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " + ToSave(_myHguid) +
                " ORDER BY hID", eConnString.BussinessOrData)

            ' Escape again closes the form through btnExit, and the controller is set to treat
            ' Escape as cancel.
            Me.CancelButton = Me.btnExit
            oAEM1.CancelByEsc = True
            btnDelete.Select()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub
    ''' <summary>
    ''' After a delete the navigator re-reads its records, and the derived amounts are recomputed
    ''' for whichever line is now current.
    ''' </summary>
    Private Sub oAEM1_AfterDel(sender As Object, e As System.ComponentModel.CancelEventArgs) _
 Handles oAEM1.AfterDel
        RecNavigator1.DeRefresh()
        fillvalueOnNavigation()
    End Sub
#End Region

#Region "Form ExitRecord"
    Private Sub btnExit_Click(sender As Object, e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies item settings from obs1 into the line's fields; call it only after obs1 holds the
    ''' chosen item.
    ''' </summary>
    Private Sub tagItems()
        Try
            lnConversionRatio = obs1.Current("ConversionRatio")
            lblUnit.Text = obs1.Current("SaleUnit").ToString

            ' An item with no tax cannot be entered: the user is told, the add or edit is
            ' cancelled and focus goes back to Add. The tax fields are then left as they were.
            If IsDBNull(obs1.Current("TaxID")) Then
                MessageBox.Show("The item has no tax, please update.")
                oAEM1.PerformCancel()
                Me.Focus()
                btnAdd.Select()
                Return
            Else

                cboTaxPercent.SelectedValue = obs1.Current("TaxID")
                TxtTaxPercent.Text = obs1.Current("taxpercent")
                ' A missing NCCD or cess rate on the item is shown as 0, so later arithmetic on
                ' these boxes never meets a NULL.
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

            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs each time the current line changes. It loads that line's item row, recomputes the
    ''' derived fields and reloads the totals.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(e As System.ComponentModel.CancelEventArgs) _
      Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then

                ' The item row is found by the current line's itemID, so obs1 always describes the
                ' item of the line shown.
                obs1.DataSource =
    oSQL.openQuery(
    "SELECT * FROM ItemsList WHERE hID = " +
                   obs.Current("itemID").ToString)


                fillvalueOnNavigation()
                ' The grid is only moved while not editing, so a record being edited is not pulled
                ' away from under the user.
                If oAEM1.editmode = False Then
                    DataGridView1.GoRow("hID", RecNavigator1.IdCur)
                End If

                obsTotal.DataSource =
                    oSQL.openQuery(
                        "SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE JournalID = " +
                        _myJournalID.ToString)
            Else
                ' With no lines, queries that return no rows (WHERE 1 = 0) still give the bound
                ' controls their column layout but an empty current record.
                obs1.DataSource =
                    oSQL.openQuery(
                        "SELECT * FROM ItemsList WHERE 1 = 0")
                obsTotal.DataSource = oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE 1 = 0")

            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try


    End Sub


    ''' <summary>
    ''' Recomputes the display-only amounts from the current line; the stored values are not changed
    ''' here.
    ''' </summary>
    Private Sub fillvalueOnNavigation()
        If obs.Count > 0 Then

            ' Bill amount is quantity times bill rate, for example 10 × 25 = 250.
            txtBillAmount.Text = obs.Current("qty") * obs.Current("billRate")


            ' Only a positive percentage is written back to its own box, which refreshes its text;
            ' in both branches the amount is percent × bill amount / 100, for example 4% of 250 =
            ' 10.
            If txtIDiscPer.Value > 0 Then
                Me.txtIDiscPer.Text = Me.txtIDiscPer.Value
                txtIDiscAmt.Text = txtIDiscPer.Value * txtBillAmount.Value * 0.01

            Else

                txtIDiscAmt.Text = txtIDiscPer.Value * txtBillAmount.Value * 0.01
            End If

            ' With this option on, the trade discount base is the bill amount plus the item
            ' discount amount. With 250 and 10 and a 2% trade discount, this gives 2% of 260 =
            ' 5.2. With the option off, the base is the bill amount alone, giving 5.
            If oOPTION1.TradeDisAfterIdisSales = True Then
                If txtTDiscPer.Value > 0 Then
                    Me.txtTDiscPer.Text = Me.txtTDiscPer.Value
                    Me.txtTdiscAmt.Text = txtTDiscPer.Value * (Me.txtBillAmount.Value + Me.txtIDiscAmt.Value) * 0.01

                Else


                    Me.txtTdiscAmt.Text = txtTDiscPer.Value * (Me.txtBillAmount.Value + Me.txtIDiscAmt.Value) * 0.01
                End If

            Else
                If txtTDiscPer.Value > 0 Then
                    Me.txtTDiscPer.Text = Me.txtTDiscPer.Value
                    Me.txtTdiscAmt.Text = txtTDiscPer.Value * Me.txtBillAmount.Value * 0.01

                Else


                    Me.txtTdiscAmt.Text = txtTDiscPer.Value * Me.txtBillAmount.Value * 0.01
                End If
            End If

            ' The total discount adds the item discount, the trade discount and the extra
            ' discount; with 10, 5.2 and 0 it is 15.2.
            Me.txtTotDiscAmt.Text = Me.txtIDiscAmt.Value + Me.txtTdiscAmt.Value + Me.TxtExtraDiscount.Value
            ' Gross profit is the margin per unit times the total quantity: (30 − 25) × 12 = 60.
            txtGrossProfit.Text = (txtNetTradeRate.Value - TxtPrate.Value) * txtTotQty.Value

        Else

            ' With no current line, all derived amounts are cleared to zero so figures from an
            ' earlier line are not left on screen.
            txtBillAmount.Text = 0.0
            txtGrossProfit.Text = 0.0
            txtIDiscAmt.Text = 0
            txtTdiscAmt.Text = 0
            txtTotDiscAmt.Text = 0

        End If

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
        Handles DataGridView1.CellContentClick

        Try

            ' A row index of −1 is a header click, which has no record to open.
            If e.RowIndex = -1 Then Return

            Dim i As Object = DataGridView1.CurrentRow.Cells("hID").Value
            ' Only a positive hID moves the navigator to that line, which then raises
            ' AfterNavigation to load it.
            If (i > 0) Then
                With RecNavigator1
                    .GotoID(i)
                End With
            End If

        Catch ex As Exception

            Call clsCommon.ShowError(ex)

        End Try

    End Sub
    Private Sub txtTDiscPer_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTDiscPer.GotFocus
        Try
            ' The value on entry is kept so Validating can tell whether the user really changed
            ' the trade discount.
            TradeDiscBeforeChange = txtTDiscPer.Value

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try


    End Sub

    Private Sub txtTDiscPer_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles txtTDiscPer.Validating

        Try
            ' The discount type dialog is shown only when the value differs from the one recorded
            ' on GotFocus; an unchanged value keeps the earlier choice. Validation is never
            ' cancelled here.
            If txtTDiscPer.Value <> TradeDiscBeforeChange Then

                Dim opt As New frmChoiceDiscountType
                opt.ShowDialog()
                opt.Dispose()
                ' The dialog's choice is read after Dispose and stored as a Decimal in
                ' myTradeDisc.
                myTradeDisc = CType(opt.myChoice, Decimal)

                Me.Focus()
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub
    Private Sub txtIDiscPer_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIDiscPer.GotFocus
        Try
            ' The value on entry is kept so Validating can tell whether the item discount was
            ' changed.
            IDiscBeforeChange = txtIDiscPer.Value

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try


    End Sub

    Private Sub txtIDiscPer_Validating(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtIDiscPer.Validating

        Try
            ' The same pattern as the trade discount applies: a changed value opens the item
            ' discount type dialog, and its choice is stored in myItemDisc.
            If txtIDiscPer.Value <> IDiscBeforeChange Then

                Dim opt As New frmChoiceItemDiscountType
                opt.ShowDialog()
                opt.Dispose()
                myItemDisc = CType(opt.myChoice, Decimal)

                Me.Focus()
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub txtQty_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) _
Handles txtQty.KeyDown

    End Sub
    Private Sub txtBillRate_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) _
      Handles txtBillRate.KeyDown
        Try

            ' Pressing N clears all three discounts and converts the bill rate to its rate before
            ' tax and cess, then runs koto. Focus is moved to the tax combo first.
            If e.KeyCode = Keys.N Then


                cboTaxPercent.Focus()

                txtIDiscPer.Text = 0
                txtTDiscPer.Text = 0
                TxtExtraDiscount.Text = 0

                ' Example: a rate of 112 with 12% tax and 0% cess gives 112 × 100 / 112 = 100.
                txtBillRate.Text = (txtBillRate.Value * 100) / (100 + TxtTaxPercent.Value + txtCessPercent.Value)
                koto()


            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


#End Region


End Class

End Namespace
