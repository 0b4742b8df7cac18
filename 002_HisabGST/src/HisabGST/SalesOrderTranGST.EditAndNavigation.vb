' Backs the edit, save, delete and navigation stages of a sales order line form, plus the
' behaviour of its discount and quantity inputs. BeforeEdit captures the current line's item ID
' and reference from obs. OnEditSave sends the form's values, with the unit taken from obs1, to
' usp_UpdateSalesOrderTran, and keeps the edit open if the procedure reports failure. Each
' navigation reloads the item row into obs1 and the journal totals into obsTotal, then rebuilds
' the displayed discount amounts through fillvalueOnNavigation. The discount percent boxes
' remember their value on focus, so a changed value prompts the user for a discount type.
Imports System.ComponentModel
Imports HisabSys
Imports System.Data.SqlClient
Imports HisabSys.AEM
Imports HisabSys.DataMaster
Namespace HisabGST
    Partial Public Class SalesOrderTranGST
        Inherits HisabSys.oFormBase

        ''' <summary>
        ''' Runs before an edit opens; it refreshes the navigator first so that obs reflects the
        ''' current record, and cancels the edit when there are no lines.
        ''' </summary>
        Private Sub oAEM1_BeforeEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
            Try
                RecNavigator1.DeRefresh()
                If obs.Count = 0 Then
                    MessageBox.Show("No record")
                    e.Cancel = True
                    Exit Sub
                End If
                ' tmpItemID and myReferance are kept for the rest of the edit; OnEditSave sends
                ' myReferance back unchanged as @referance.
                tmpItemID = obs.Current("itemid")
                ' CLng forces hID to a whole number before it is joined into the SQL text, so a
                ' non-numeric hID throws here and the Catch shows the error.
                myReferance = oSQL.Run.GetValue("SELECT referance FROM ItemTran WHERE hID = " & CLng(obs.Current("hID")).ToString)
            Catch ex As Exception
                MyError.ViewSingle(ex)
            End Try
        End Sub


        ''' <summary>
        ''' Builds every parameter from the form controls and sends them in one stored procedure
        ''' call; setting e.Cancel keeps the record in edit mode so the user can correct the line.
        ''' </summary>
        Private Sub oAEM1_OnEditSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
            Try
                ' After the run, the code reads index 0 as the success flag and index 2 as the
                ' message, so this prepared list must already hold those entries; parameters added
                ' below come after them.
                Dim oPara As List(Of System.Data.SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
                ' @hID comes from the current obs row and identifies which order line the
                ' procedure updates.
                Dim ohID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@hID", System.Data.SqlDbType.Int, obs.Current("hID"), ParameterDirection.Input)
                Dim oJournalGUID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", System.Data.SqlDbType.Char, _myHguid, ParameterDirection.Input)
                Dim oLedgerID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@ItemID", System.Data.SqlDbType.Int, obs.Current("ItemID"), ParameterDirection.Input)
                Dim oBarcodeID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@barcodeID", System.Data.SqlDbType.NVarChar, "", ParameterDirection.Input)
                Dim oBatch As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@batch", System.Data.SqlDbType.NVarChar, txtBatch.Text, ParameterDirection.Input)
                Dim oMyBatch As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@mybatch", System.Data.SqlDbType.VarChar, txtMyBatch.Text, ParameterDirection.Input)
                Dim oexpdt As SqlClient.SqlParameter
                ' An empty expiry date is sent as SQL null; otherwise the date goes as its long
                ' date string for the Date parameter to convert.
                If dtExpDt.IsEmpty = True Then
                    oexpdt = oSQL.Paramertic.MkParam("@expdt", System.Data.SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
                Else
                    oexpdt = oSQL.Paramertic.MkParam("@expdt", System.Data.SqlDbType.Date, dtExpDt.Value.ToLongDateString, ParameterDirection.Input)
                End If
                Dim oQty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@qty", System.Data.SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
                Dim oFreeQty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@freeqty", System.Data.SqlDbType.Decimal, txtFree.Value, ParameterDirection.Input)
                Dim oTotQty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@totqty", System.Data.SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
                ' @totSaleQty and @billqty below both take the same total quantity as @totqty, so
                ' sale and billed quantities always equal the total here.
                Dim ototSaleQty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@totSaleQty", System.Data.SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input) ' this is to save extra conditions
                ' The sale unit comes from obs1, the item row loaded on navigation; if obs1 has no
                ' current row this throws and the save is cancelled.
                Dim oSaleUnitID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@SaleUnitID", System.Data.SqlDbType.Int, obs1.Current("SaleUnitID").ToString, ParameterDirection.Input) ' this is to save extra conditions
                Dim oBilledQty As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@billqty", System.Data.SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
                Dim oBilledUnit As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@billUnitID", System.Data.SqlDbType.Int, obs1.Current("SaleUnitID").ToString, ParameterDirection.Input)
                Dim oRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@billRate", System.Data.SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
                ' @TaxRate and @PrevRate both carry the net trade rate; Val here turns a blank or
                ' non-numeric value into 0.
                Dim oTaxRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxRate", System.Data.SqlDbType.Decimal, Val(txtNetTradeRate.Value), ParameterDirection.Input)
                Dim oPrate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@prate", System.Data.SqlDbType.Decimal, 0, ParameterDirection.Input)
                Dim oMrpAll As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@mrpall", System.Data.SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input)
                ' Strips tax out of the MRP: MRP 118 at 18 percent gives 118 * 100 / 118 = 100.
                Dim oMrpBeforeTax As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@mrpbeforetax", System.Data.SqlDbType.Decimal, (txtMrpAll.Value * 100) / (100 + TxtTaxPercent.Value), ParameterDirection.Input)

                Dim oidiscPercent As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@idiscPercent", System.Data.SqlDbType.Decimal, txtIDiscPer.Value, ParameterDirection.Input)
                Dim oTradeDiscPer As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TradeDiscPercent", System.Data.SqlDbType.Decimal, txtTDiscPer.Value, ParameterDirection.Input)
                Dim oSplDisc As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@SplDiscAmt", System.Data.SqlDbType.Decimal, TxtExtraDiscount.Value, ParameterDirection.Input)
                ' With no tax entry selected, SelectedValue is Nothing and ToString throws, which
                ' the Catch turns into a cancelled save.
                Dim oTaxID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxID", System.Data.SqlDbType.Int, cboTaxPercent.SelectedValue.ToString, ParameterDirection.Input)
                ' Both tax flags are read from the oOPTION1 settings at save time rather than from
                ' the form.
                Dim oTaxAfterDisc As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxAfterDisc", System.Data.SqlDbType.Bit, oOPTION1.TaxAfterDiscPurchase, ParameterDirection.Input)
                Dim oTaxonFree As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxonFree", System.Data.SqlDbType.Bit, oOPTION1.TaxonFreePurchase, ParameterDirection.Input)
                Dim oTaxPercent As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxPercent", System.Data.SqlDbType.Decimal, TxtTaxPercent.Value, ParameterDirection.Input)
                Dim oTaxAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxAmt", System.Data.SqlDbType.Decimal, txtTaxAmt.Value, ParameterDirection.Input)
                Dim oCstRt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@cst_rt", System.Data.SqlDbType.Decimal, txtTaxSuff.Value, ParameterDirection.Input)
                Dim oGrossAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@gross_amt", System.Data.SqlDbType.Decimal, txtGrossAmt.Value, ParameterDirection.Input)
                Dim oNCCDPercent As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NCCDPercent", System.Data.SqlDbType.Decimal, txtNccdPercent.Value, ParameterDirection.Input)
                Dim oNCCDAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NCCDAmt", System.Data.SqlDbType.Decimal, txtNccdAmt.Value, ParameterDirection.Input)
                Dim oCessPercent As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CessPercent", System.Data.SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)
                Dim oTradeRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TradeRate", System.Data.SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
                Dim oNetTradeRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NetTradeRate", System.Data.SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
                Dim oNetRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NetRate", System.Data.SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
                Dim oPrevRate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@PrevRate", System.Data.SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)
                Dim oTaxableAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TaxableAmt", System.Data.SqlDbType.Decimal, TxtTaxableAmt.Value, ParameterDirection.Input)
                Dim oNetAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@NetAmt", System.Data.SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input)
                ' The values from here through @itemtype include fixed constants sent on every
                ' save regardless of form input, alongside the edit user from oLIB.
                Dim oBinID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@BinID", System.Data.SqlDbType.Int, 78, ParameterDirection.Input)
                Dim odrside As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dr_side", System.Data.SqlDbType.Int, 0, ParameterDirection.Input)
                Dim oEditUser As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@edit_user", System.Data.SqlDbType.Int, oLIB.update_by, ParameterDirection.Input)
                Dim ois_memo As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@is_memo", System.Data.SqlDbType.Bit, 0, ParameterDirection.Input)
                Dim oCessAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CessAmt", System.Data.SqlDbType.Decimal, txtCessAmt.Value, ParameterDirection.Input)
                Dim oremarks As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@remarks", System.Data.SqlDbType.VarChar, "", ParameterDirection.Input)
                Dim oreferance As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@referance", System.Data.SqlDbType.VarChar, myReferance, ParameterDirection.Input)
                Dim oisvalid As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@isvalid", System.Data.SqlDbType.Bit, 1, ParameterDirection.Input)
                Dim oitemtype As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@itemtype", System.Data.SqlDbType.Int, 2, ParameterDirection.Input)
                Dim oAddlCessRt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddlCessRt", System.Data.SqlDbType.Decimal, txtAddlCessRt.Value, ParameterDirection.Input)
                Dim oAddlCessAmt As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@AddlCessAmt", System.Data.SqlDbType.Decimal, txtAddlCessAmt.Value, ParameterDirection.Input)

                oPara.Add(ohID)
                oPara.Add(oJournalGUID)
                oPara.Add(oLedgerID)
                oPara.Add(oBarcodeID)
                oPara.Add(oBatch)
                oPara.Add(oMyBatch)
                oPara.Add(oexpdt)
                oPara.Add(oQty)
                oPara.Add(oFreeQty)
                oPara.Add(oTotQty)
                oPara.Add(ototSaleQty)
                oPara.Add(oSaleUnitID)
                oPara.Add(oBilledQty)
                oPara.Add(oBilledUnit)
                oPara.Add(oRate)
                oPara.Add(oTaxRate)
                oPara.Add(oPrate)
                oPara.Add(oMrpAll)
                oPara.Add(oMrpBeforeTax)
                oPara.Add(oidiscPercent)
                oPara.Add(oTradeDiscPer)
                oPara.Add(oSplDisc)
                oPara.Add(oTaxID)
                oPara.Add(oTaxAfterDisc)
                oPara.Add(oTaxonFree)
                oPara.Add(oTaxPercent)
                oPara.Add(oTaxAmt)
                oPara.Add(oCstRt)
                oPara.Add(oGrossAmt)
                oPara.Add(oNCCDPercent)
                oPara.Add(oNCCDAmt)
                oPara.Add(oCessPercent)
                oPara.Add(oTradeRate)
                oPara.Add(oNetTradeRate)
                oPara.Add(oNetRate)
                oPara.Add(oPrevRate)
                oPara.Add(oTaxableAmt)
                oPara.Add(oNetAmt)
                oPara.Add(oBinID)
                oPara.Add(odrside)
                oPara.Add(oEditUser)
                oPara.Add(ois_memo)
                oPara.Add(oCessAmt)
                oPara.Add(oremarks)
                oPara.Add(oreferance)
                oPara.Add(oisvalid)
                oPara.Add(oitemtype)
                oPara.Add(oAddlCessRt)
                oPara.Add(oAddlCessAmt)
                ' Runs the update against the business connection; the list is passed by
                ' reference, so the procedure's outputs are read from the same entries afterwards.
                oSQL.Paramertic.RunStored("usp_UpdateSalesOrderTran", eConnString.Bussiness, oPara, -100)
                ' A false flag at index 0 means the procedure refused the update; its message at
                ' index 2 is shown and the edit stays open.
                If CType(oPara(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                    MessageBox.Show(oPara(2).Value.ToString)
                    e.Cancel = True
                Else

                End If
                ' Moves focus to the Add button so the next line can be started straight away
                ' after a save.
                btnAdd.Select()
                btnAdd.Focus()
            Catch ex As Exception
                MyError.ViewSingle(ex)
                ' Any exception while building or running the call also cancels, so a failed save
                ' never leaves edit mode.
                e.Cancel = True
            End Try
        End Sub

        ''' <summary>
        ''' Asks for confirmation; on yes it deletes the SalesOrderDetails rows whose hID matches
        ''' the current line, and on any other answer it cancels the delete.
        ''' </summary>
        Private Sub oAEM1_OnDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
            Try
                With New oLIB.Msg
                    .FontSize = 12
                    .FillColor = Color.FromArgb(214, 227, 250)
                    If .Show("Want to delete this record ?", "Items", 2, 2, 1) = eYesNoANS.yes Then
                        Dim tbl As String = "SalesOrderDetails"
                        ' GetExpr builds the match condition for hID that DeleteCommand uses to
                        ' pick the rows.
                        Dim what As String = oLIB.GetExpr("hID", obs.Current("hID").ToString, 0)
                        oSQL.Run.DeleteCommand(tbl, what, eConnString.Bussiness)
                    Else
                        e.Cancel = True
                    End If
                End With
                ' These settings run whatever the answer, so Esc again cancels and btnExit is the
                ' form's cancel button after a delete attempt.
                CancelButton = btnExit
                oAEM1.CancelByEsc = True
                btnDelete.Select()
            Catch ex As Exception
                MyError.ViewSingle(ex)
            End Try
        End Sub

        ''' <summary>
        ''' After a delete the navigator is refreshed and the discount display rebuilt, so the
        ''' screen no longer shows the removed line's figures.
        ''' </summary>
        Private Sub oAEM1_AfterDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.AfterDel
            RecNavigator1.DeRefresh()
            fillvalueOnNavigation()
        End Sub

        Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
            Me.Close()
        End Sub

        ''' <summary>
        ''' Copies the unit, conversion ratio and tax settings of the current obs1 item row into the
        ''' form; a null nccd or cess is shown as 0.
        ''' </summary>
        Private Sub tagItems()
            Try


                lnConversionRatio = obs1.Current("ConversionRatio")
                lblUnit.Text = obs1.Current("SaleUnit").ToString
                cboTaxPercent.SelectedValue = obs1.Current("TaxID")
                TxtTaxPercent.Text = obs1.Current("taxpercent")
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
            Catch ex As Exception
                MyError.ViewSingle(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Runs after each move to another record and reloads the item details and totals from the
        ''' database for the new line.
        ''' </summary>
        Private Sub RecNavigator1_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
            Try
                If obs.Count > 0 Then
                    ' Loads the item whose hID equals the line's itemID; this is the row
                    ' OnEditSave later reads the sale unit from.
                    obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & CLng(obs.Current("itemID")).ToString, -100)
                    fillvalueOnNavigation()

                    ' The grid is moved to the navigator's current ID only outside edit mode.
                    If oAEM1.editmode = False Then
                        DataGridView1.GoRow("hID", RecNavigator1.IdCur)
                    End If

                    ' Totals are read per journal, so they cover every line of the current order,
                    ' not just this one.
                    obsTotal.DataSource = oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE JournalID = " & _myJournalID.ToString, -100)
                Else
                    ' With no lines, queries with WHERE 1 = 0 return the right columns but no
                    ' rows, so bound controls clear instead of keeping old values.
                    obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0", -100)
                    obsTotal.DataSource = oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE 1 = 0", -100)
                End If
            Catch ex As Exception
                MyError.ViewSingle(ex)
            End Try
        End Sub
        ''' <summary>
        ''' Rebuilds the bill amount and discount amounts from the current line; discount percents
        ''' are turned negative, so each amount is negative and the total discount is a sum of
        ''' reductions.
        ''' </summary>
        Private Sub fillvalueOnNavigation()
            Try


                If obs.Count > 0 Then
                    ' Bill amount is quantity times bill rate, for example 10 * 50 = 500.
                    txtBillAmount.Text = obs.Current("qty") * obs.Current("billRate")
                    If txtIDiscPer.Value > 0 Then
                        ' A positive item discount is flipped to negative and then re-read: 10
                        ' becomes -10, giving -10 * 500 * 0.01 = -50.
                        txtIDiscPer.Text = (-1 * txtIDiscPer.Value)
                        txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value * 0.01)
                    Else
                        txtIDiscAmt.Text = (txtIDiscPer.Value * txtBillAmount.Value * 0.01)
                    End If
                    ' When this option is set, the trade discount is taken on the amount left
                    ' after the item discount: 5 percent on 500 - 50 gives -22.5, against -25 on
                    ' the full 500 otherwise.
                    If oOPTION1.TradeDisAfterIdisSales = True Then
                        If txtTDiscPer.Value > 0 Then
                            txtTDiscPer.Text = (-1 * txtTDiscPer.Value)
                            txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value) * 0.01)
                        Else
                            txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value) * 0.01)
                        End If
                    Else
                        If txtTDiscPer.Value > 0 Then
                            txtTDiscPer.Text = (-1 * txtTDiscPer.Value)
                            txtTdiscAmt.Text = (txtTDiscPer.Value * txtBillAmount.Value * 0.01)
                        Else
                            txtTdiscAmt.Text = (txtTDiscPer.Value * txtBillAmount.Value * 0.01)
                        End If
                    End If

                    ' Adds the item, trade and extra discounts; with the figures above and no
                    ' extra discount this is -50 + -22.5 = -72.5.
                    txtTotDiscAmt.Text = txtIDiscAmt.Value + txtTdiscAmt.Value + TxtExtraDiscount.Value
                Else
                    ' With no lines, all derived amounts are reset to zero.
                    txtBillAmount.Text = 0.0
                    txtIDiscAmt.Text = 0
                    txtTdiscAmt.Text = 0
                    txtTotDiscAmt.Text = 0
                End If
            Catch ex As Exception
                MyError.ViewSingle(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Clicking a grid cell moves the navigator to that row's record, which in turn fires
        ''' AfterNavigation.
        ''' </summary>
        Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
            Try
                ' RowIndex -1 is the column header row, which has no record to go to.
                If e.RowIndex = -1 Then Exit Sub
                Dim hIDInGrid As Object = DataGridView1.CurrentRow.Cells("hID").Value
                ' Only a positive hID is treated as a real record to navigate to.
                If hIDInGrid > 0 Then
                    With RecNavigator1
                        .GotoID(hIDInGrid)
                    End With
                End If
            Catch ex As Exception
                MyError.ViewSingle(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Remembers the trade discount percent on entry so Validating can tell whether the user
        ''' changed it.
        ''' </summary>
        Private Sub txtTDiscPer_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTDiscPer.GotFocus
            Try
                TradeDiscBeforeChange = txtTDiscPer.Value
            Catch ex As Exception
                MyError.ViewSingle(ex)
            End Try
        End Sub

        ''' <summary>
        ''' A changed trade discount opens a dialog asking for the discount type, and the answer is
        ''' stored in myTradeDisc; an unchanged value skips the dialog.
        ''' </summary>
        Private Sub txtTDiscPer_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTDiscPer.Validating
            Try
                If Not txtTDiscPer.Value = TradeDiscBeforeChange Then
                    Dim F As New frmChoiceDiscountType
                    F.ShowDialog()
                    F.Dispose()
                    myTradeDisc = F.myChoice
                    ' Focus returns to this form after the modal dialog closes.
                    Me.Focus()
                End If
            Catch ex As Exception
                MyError.ViewSingle(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Remembers the item discount percent on entry for the comparison in its Validating
        ''' handler.
        ''' </summary>
        Private Sub txtIDiscPer_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIDiscPer.GotFocus
            Try
                IDiscBeforeChange = txtIDiscPer.Value
            Catch ex As Exception
                MyError.ViewSingle(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Same pattern as the trade discount: a changed item discount asks for the discount type
        ''' and stores it in myItemDisc.
        ''' </summary>
        Private Sub txtIDiscPer_Validating(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIDiscPer.Validating
            Try
                If Not txtIDiscPer.Value = IDiscBeforeChange Then
                    Dim F As New frmChoiceItemDiscountType
                    F.ShowDialog()
                    F.Dispose()
                    myItemDisc = F.myChoice
                    Me.Focus()
                End If
            Catch ex As Exception
                MyError.ViewSingle(ex)
            End Try
        End Sub


        Private Sub txtQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtQty.KeyDown
        End Sub


        Private Sub txtIDiscPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIDiscPer.KeyDown

            Try
                If e.KeyCode = Keys.N Then
                    If txtIDiscPer.Value > 0 And txtBillRate.Value > 0 And txtQty.Value > 0 Then
                        ' Pressing N turns an amount typed in the item discount box into a percent
                        ' of rate times quantity. For example, 50 on rate 100 and qty 10 gives 5.
                        ' It runs only when the typed value, the rate and the quantity are positive.
                        txtIDiscPer.Text = ((txtIDiscPer.Value * 100) / (txtBillRate.Value * txtQty.Value))
                        ' Puts the caret after the converted percent and moves on to the trade
                        ' discount box.
                        txtIDiscPer.Select(Len(txtIDiscPer.Text), 0)
                        txtTDiscPer.Focus()
                    End If
                End If
            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try

        End Sub

        ''' <summary>
        ''' Each listed control's Validated event runs koto, so a change in any quantity, rate,
        ''' discount or tax input goes through the same routine.
        ''' </summary>
        Private Sub txtQty_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQty.Validated, txtFree.Validated, txtMrpAll.Validated, txtBillRate.Validated, TxtExtraDiscount.Validated, txtTotQty.Validated, txtIDiscPer.Validated, txtTDiscPer.Validated, txtTdiscAmt.Validated, cboTaxPercent.Validated, txtTaxSuff.Validated, txtNccdPercent.Validated, txtCessPercent.Validated, txtAddlCessRt.Validated
            Call koto()
        End Sub

    End Class
End Namespace
