Imports HisabSys
Namespace HisabGST
Partial Public Class frmSalesRetuTranWholesale
    Inherits HisabSys.oFormBase

    Private Sub oAEM1_OnEditSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            Dim prm As List(Of SqlClient.SqlParameter)
            prm = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current("hID"), ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, obs.Current("ItemID"), ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, txtBatch.Text.ToString, ParameterDirection.Input))

            If dtExpDt.IsEmpty Then
                prm.Add(DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input))
            Else
                prm.Add(DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString(), ParameterDirection.Input))
            End If

            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input))

            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, txtPrate.Value, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, txtMrpAll.Value, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, txtMrpAll.Value * 100 / (100 + TxtTaxPercent.Value), ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, TxtExtraDiscount.Value, ParameterDirection.Input))

            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Int, cboTaxPercent.SelectedValue.ToString, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscPurchase, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreePurchase, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value, ParameterDirection.Input))

            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, txtNccdPercent.Value, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, txtNccdAmt.Value, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtTradeRate.Value, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtPrate.Value, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, TxtTaxableAmt.Value, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input))

            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, 78, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@remarks", SqlDbType.VarChar, cboRemarks.SelectedItem.ToString, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@referance", SqlDbType.VarChar, myReferance, ParameterDirection.Input))

            If cboRemarks.SelectedItem.ToString = "Damage" Or cboRemarks.SelectedItem.ToString = "Expiry" Then
                prm.Add(DataMaster.oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 0, ParameterDirection.Input))
            Else
                prm.Add(DataMaster.oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input))
            End If

            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input))

            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, 0, ParameterDirection.Input))
            prm.Add(DataMaster.oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, 0, ParameterDirection.Input))

            DataMaster.oSQL.Paramertic.RunStored("usp_UpdateItemTran", eConnString.BussinessOrData, prm)

            If CType(prm(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(prm(2).Value.ToString)
                e.Cancel = True
                Exit Sub
            Else
                InsertUpdateItemtranDetails(obs.Current("hID"))
            End If

            DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " Order By hID", eConnString.BussinessOrData)
            DataGridView1.GoRow("hid", RecNavigator1.IdCur)

            InsertUpdateTradeDiscChart()
            InsertUpdateItemDiscChart()
            btnAdd.Select()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub oAEM1_OnDel(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            Dim ANS As eYesNoANS = oLIB.Msg.Show("Want to delete this record ?", "Items", oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button2)
            If ANS = eYesNoANS.Yes Then
                DataMaster.oSQL.Run.DeleteCommand("ItemTran", oLIB.GetExpr("hID", obs.Current("hID").ToString), eConnString.BussinessOrData)
                DataMaster.oSQL.Run.DeleteCommand("ItranDetails", oLIB.GetExpr("ItranID", obs.Current("hID").ToString), eConnString.BussinessOrData)
            Else
                e.Cancel = True
            End If
            DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedger WHERE journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY HID", eConnString.BussinessOrData)
            Me.CancelButton = btnExit
            oAEM1.CancelByEsc = True
            btnDelete.Select()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    Private Sub tagItems()
        Try

            If obs1.Count > 0 Then

                lnConversionRatio = obs1.Current("ConversionRatio")
                lblUnit.Text = obs1.Current("SaleUnit").ToString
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


                If oOPTION1.SaleReturnTaxCalculation = True Then


                    TxtTaxPercent.Text = obs1.Current("taxpercent")
                    cboTaxPercent.SelectedValue = obs1.Current("taxID")

                Else

                    TxtTaxPercent.Text = 0
                    cboTaxPercent.SelectedIndex = 0


                End If

            Else
                lnConversionRatio = 1
                TxtTaxPercent.Text = 0
                cboTaxPercent.SelectedIndex = 0

            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub RecNavigator1_AfterNavigation_1(e As ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then
                obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & CInt(obs.Current("itemID")).ToString)
                obsItranDetails.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItranDetails WHERE ItranID = " & CInt(obs.Current("hID")).ToString)
                obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT JournalID,JournalGUID,TotNetTrade,TotMRP,TotTrade,NetAmt,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE JournalID = " & _myJournalID.ToString)

                fillvalueOnNavigation()
                If oAEM1.editmode = False Then DataGridView1.GoRow("hID", RecNavigator1.IdCur)
            Else
                obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0")
                obsItranDetails.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItranDetails WHERE 1=0")
                obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT JournalID,JournalGUID,TotNetTrade,TotMRP,TotTrade,NetAmt,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE 1 = 0")

            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

        Try
            If e.RowIndex = -1 Then Exit Sub
            Dim id As Object = DataGridView1.CurrentRow.Cells("hID").Value
            If id > 0 Then
                With RecNavigator1
                    .GotoID(id)
                End With
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub
    Private Sub fillvalueOnNavigation()
        Try
            If obs.Count > 0 Then
                koto()
            Else
                txtBillAmount.Text = 0
                txtIDiscAmt.Text = 0
                txtTdiscAmt.Text = 0
                txtTotDiscAmt.Text = 0
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub txtBillRate_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBillRate.KeyDown
        Try
            If e.KeyCode = Keys.F4 Then
                showPopUp()
            ElseIf e.KeyCode = Keys.N Then
                If txtMrpAll.Value > 0 Then
                    txtIDiscPer.Focus()
                    txtBillRate.Text = Convert.ToDouble(txtMrpAll.Value) * 0.7143
                    koto()
                End If

            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub txtQty_Validated(sender As Object, e As EventArgs) Handles txtQty.Validated, txtFree.Validated, txtBillRate.Validated, txtTotQty.Validated, txtTDiscPer.Validated, txtTaxSuff.Validated, txtTdiscAmt.Validated, txtIDiscPer.Validated, cboTaxPercent.Validated, TxtExtraDiscount.Validated, cboRemarks.SelectedIndexChanged, txtNccdPercent.Validated, txtCessPercent.Validated
        koto()

    End Sub
End Class
End Namespace
