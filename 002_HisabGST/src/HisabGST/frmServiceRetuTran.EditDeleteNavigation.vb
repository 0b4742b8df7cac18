' Edits, deletes and browses the item lines of one return journal held on this form. On edit-save,
' the current line's control values become named SQL parameters for usp_UpdateItemTran. Only when
' its result check passes does InsertUpdateItemtranDetails run, after which the grid and the
' discount charts are refreshed. Navigation through RecNavigator1 reloads obs1, obsItranDetails
' and obsTotal for the current line, then calls fillvalueOnNavigation, which calls koto. Grid
' clicks move the navigator, and edits to the entry fields also call koto. The fields _myHguid and
' _myJournalID are shared state: _myHguid filters the grid and _myJournalID filters the totals.
Imports HisabSys
Imports AEM = HisabSys.AEM
Imports System.ComponentModel
Imports HisabSAP
Imports Newtonsoft.Json
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports HisabGST.HisabError

Namespace HisabGST
Partial Public Class frmServiceRetuTran
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Builds one parameter per saved column from the form controls and from the current rows of
    ''' obs and obs1, so both must be positioned on a row before saving.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnEditSave
        Try

            ' The named parameters are appended to the list returned by MkParam3Collection(100).
            ' The check after the stored procedure call reads oPars(0) and oPars(2) by position,
            ' so the order of entries in this list matters.
            Dim oPars As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            ' The hID of the current obs row is the key of the line being updated. The same value
            ' is later passed to InsertUpdateItemtranDetails and is used by the delete handler.
            Dim p0 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current("hID"), ParameterDirection.Input)
            ' The journal GUID ties the line to its journal, and the same value filters the grid
            ' reload after saving.
            Dim p1 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)
            Dim p2 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, obs.Current("ItemID"), ParameterDirection.Input)
            ' The barcode is always sent as an empty string from this form.
            Dim p3 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim p4 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString(), ParameterDirection.Input)
            ' The same batch text is sent twice, as NVarChar under @batch and as VarChar under
            ' @mybatch.
            Dim p5 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, txtBatch.Text.ToString(), ParameterDirection.Input)
            Dim p17

            ' An empty expiry picker sends a SQL null date; otherwise the picked date is passed as
            ' its long date string.
            If dtExpDt.IsEmpty = True Then
                p17 = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                p17 = DataMaster.oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString, ParameterDirection.Input)
            End If
            ' The quantity, free quantity and total quantity controls each map to their own
            ' parameter.
            Dim p18 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim p19 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value, ParameterDirection.Input)
            Dim p20 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            ' txtTotQty also feeds @totSaleQty and @billqty, so sale, bill and total quantities
            ' are always equal here.
            Dim p21 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            ' The sale unit of the item row in obs1 serves as both the sale unit and the bill
            ' unit.
            Dim p22 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString(), ParameterDirection.Input)
            Dim p23 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim p24 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString(), ParameterDirection.Input)
            Dim p25 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            ' @TaxRate and @NetRate both take txtNetRate, and @prate and @PrevRate both take
            ' txtPrate.
            Dim p26 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim p27 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, txtPrate.Value, ParameterDirection.Input)
            ' Both MRP fields are always sent as zero.
            Dim p28 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim p29 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim p30 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value, ParameterDirection.Input)
            Dim p31 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value, ParameterDirection.Input)
            Dim p32 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, TxtExtraDiscount.Value, ParameterDirection.Input)
            Dim p33 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Int, cboTaxPercent.SelectedValue.ToString(), ParameterDirection.Input)
            ' These two flags come from the purchase settings in oOPTION1, not from anything on
            ' this line.
            Dim p34 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscPurchase, ParameterDirection.Input)
            Dim p35 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreePurchase, ParameterDirection.Input)
            Dim p36 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, TxtTaxPercent.Value, ParameterDirection.Input)
            Dim p37 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, txtTaxAmt.Value, ParameterDirection.Input)
            Dim p38 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, txtTaxSuff.Value, ParameterDirection.Input)
            Dim p39 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value, ParameterDirection.Input)
            Dim p40 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, txtNccdPercent.Value, ParameterDirection.Input)
            Dim p41 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, txtNccdAmt.Value, ParameterDirection.Input)
            Dim p42 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)
            Dim p442 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtTradeRate.Value, ParameterDirection.Input)
            Dim p443 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)

            Dim p44 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim p45 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtPrate.Value, ParameterDirection.Input)
            Dim p46 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, TxtTaxableAmt.Value, ParameterDirection.Input)
            Dim p47 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input)
            ' @BinID, @dr_side and @is_memo are fixed values that do not depend on the form's
            ' state.
            Dim p48 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, 78, ParameterDirection.Input)
            Dim p49 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            Dim p50 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input)
            Dim p51 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim p53 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value, ParameterDirection.Input)
            ' If no remark is selected, SelectedItem.ToString throws. The Catch then reports the
            ' error and no update runs.
            Dim p60 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@remarks", SqlDbType.VarChar, cboRemarks.SelectedItem.ToString(), ParameterDirection.Input)
            Dim p63 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@referance", SqlDbType.VarChar, myReferance, ParameterDirection.Input)

            Dim p65
            ' A remark of "Damage" or "Expiry" marks the line with @isvalid = 0, and any other
            ' remark gives 1. For example, "Expiry" sends 0.
            If cboRemarks.SelectedItem.ToString() = "Damage" Or cboRemarks.SelectedItem.ToString() = "Expiry" Then
                p65 = DataMaster.oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 0, ParameterDirection.Input)
            Else : p65 = DataMaster.oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)
            End If
            ' @itemtype is always 2, and both additional cess values are always 0.
            Dim p66 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input)

            Dim p67 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim p68 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)


            oPars.Add(p0)
            oPars.Add(p1)
            oPars.Add(p2)
            oPars.Add(p3)
            oPars.Add(p4)
            oPars.Add(p5)
            oPars.Add(p17)
            oPars.Add(p18)
            oPars.Add(p19)
            oPars.Add(p20)
            oPars.Add(p21)
            oPars.Add(p22)
            oPars.Add(p23)
            oPars.Add(p24)
            oPars.Add(p25)
            oPars.Add(p26)
            oPars.Add(p27)
            oPars.Add(p28)
            oPars.Add(p29)
            oPars.Add(p30)
            oPars.Add(p31)
            oPars.Add(p32)
            oPars.Add(p33)
            oPars.Add(p34)
            oPars.Add(p35)
            oPars.Add(p36)
            oPars.Add(p37)
            oPars.Add(p38)
            oPars.Add(p39)
            oPars.Add(p40)
            oPars.Add(p41)
            oPars.Add(p42)
            oPars.Add(p442)
            oPars.Add(p443)
            oPars.Add(p44)
            oPars.Add(p45)
            oPars.Add(p46)
            oPars.Add(p47)
            oPars.Add(p48)
            oPars.Add(p49)
            oPars.Add(p50)
            oPars.Add(p51)

            oPars.Add(p53)
            oPars.Add(p60)
            oPars.Add(p63)
            oPars.Add(p65)
            oPars.Add(p66)
            oPars.Add(p67)
            oPars.Add(p68)

            ' All collected parameters are passed to usp_UpdateItemTran on the business
            ' connection.
            DataMaster.oSQL.Paramertic.RunStored("usp_UpdateItemTran", eConnString.BussinessOrData, oPars, -100)


            ' The first entry's SqlValue is compared as a SqlBoolean. On False, the text of the
            ' third entry is shown and the detail save is skipped. Otherwise the detail rows for
            ' the same hID are written.
            If CType(oPars(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(oPars(2).Value.ToString())
            Else
                InsertUpdateItemtranDetails(obs.Current("hID"))

            End If
            ' The grid is reloaded for this journal GUID, ordered by hID, whether or not the
            ' update succeeded. GoRow then reselects the navigator's current ID so the edited line
            ' stays highlighted.
            DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " + oLIB.Strings.ToSave(_myHguid) + " Order By hID", eConnString.BussinessOrData, -100)
            DataGridView1.GoRow("hid", RecNavigator1.IdCur)
            ' Both discount charts are refreshed after every save attempt.
            InsertUpdateTradeDiscChart()
            InsertUpdateItemDiscChart()
            btnAdd.Select()

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation, deletes the line and its detail rows, and then reloads the grid.
    ''' </summary>
    Private Sub oAEM1_OnDel(sender As Object, e As CancelEventArgs) Handles oAEM1.OnDel
        Try

            ' The message box font and colour are set just before the confirmation is shown.
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)


            If oLIB.Msg.Show("Want to delete this record ?", "Items",
                           oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question,
                           oLIB.Msg.eMsgBtnDefault.Button1) = eYesNoANS.Yes Then

                ' The ItemTran row with this hID is deleted first, and then every ItranDetails row
                ' whose ItranID equals that hID. These are two separate commands, so if the second
                ' fails, the first delete has already run and the Catch reports the error.
                DataMaster.oSQL.Run.DeleteCommand("ItemTran", oLIB.GetExpr("hID", obs.Current("hID").ToString, eDataType.Numeric), eConnString.BussinessOrData)
                DataMaster.oSQL.Run.DeleteCommand("ItranDetails", oLIB.GetExpr("ItranID", obs.Current("hID").ToString, eDataType.Numeric), eConnString.BussinessOrData)

            Else
                ' Answering No sets e.Cancel, which signals oAEM1 that the deletion was cancelled.
                e.Cancel = True
            End If

            ' The grid is reloaded from ItemLedger for this journal whether or not anything was
            ' deleted.
            DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedger WHERE journalGUID = " + oLIB.Strings.ToSave(_myHguid) + " ORDER BY HID", eConnString.BussinessOrData, -100)
            ' This restores Esc handling so that Esc closes the form through btnExit and cancels
            ' oAEM1.
            Me.CancelButton = btnExit
            oAEM1.CancelByEsc = True
            btnDelete.Select()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Copies unit, conversion ratio, cess and tax defaults from the item row in obs1 into the
    ''' entry controls.
    ''' </summary>
    Private Sub tagItems()
        Try
            If obs1.Count > 0 Then
                lnConversionRatio = obs1.Current("ConversionRatio")
                lblUnit.Text = obs1.Current("SaleUnit").ToString
                ' A DBNull NCCD or cess value on the item shows as 0 instead of failing the
                ' assignment.
                If IsDBNull(obs1.Current("nccd")) Then txtNccdPercent.Text = 0 Else txtNccdPercent.Text = obs1.Current("nccd")
                If IsDBNull(obs1.Current("cess")) Then txtCessPercent.Text = 0 Else txtCessPercent.Text = obs1.Current("cess")

                ' The item's tax is applied only when SaleReturnTaxCalculation is on. Otherwise
                ' the tax percent is 0 and the first tax entry is selected.
                If oOPTION1.SaleReturnTaxCalculation = True Then
                    TxtTaxPercent.Text = obs1.Current("taxpercent")
                    cboTaxPercent.SelectedValue = obs1.Current("taxID")
                Else
                    TxtTaxPercent.Text = 0
                    cboTaxPercent.SelectedIndex = 0
                End If

            Else
                ' With no item row, the conversion ratio falls back to 1 and no tax is applied.
                lnConversionRatio = 1
                TxtTaxPercent.Text = 0
                cboTaxPercent.SelectedIndex = 0
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs after each move. It reloads the item, detail and total sources for the new current line
    ''' and then refreshes the displayed amounts.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation_1(e As CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then
                ' The item is fetched by the line's itemID, the details by the line's hID, and the
                ' totals by _myJournalID rather than by the GUID.
                obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " + obs.Current("itemID").ToString, -100)
                obsItranDetails.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItranDetails WHERE ItranID = " + obs.Current("hID").ToString, -100)
                obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT JournalID,JournalGUID,TotNetTrade,TotMRP,TotTrade,NetAmt,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE JournalID = " + _myJournalID.ToString, -100)

                fillvalueOnNavigation()
                ' The grid is repositioned only outside edit mode, so the selection does not jump
                ' while a line is being edited.
                If oAEM1.editmode = False Then DataGridView1.GoRow("hID", RecNavigator1.IdCur)
            Else
                ' WHERE 1 = 0 returns empty tables that still have their columns, so the bound
                ' controls stay valid when there are no lines.
                obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0", -100)
                obsItranDetails.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItranDetails WHERE 1=0", -100)
                obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT JournalID,JournalGUID,TotNetTrade,TotMRP,TotTrade,NetAmt,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE 1 = 0", -100)

            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try


    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Try
            ' A click on the header row, whose RowIndex is -1, is ignored.
            If e.RowIndex = -1 Then Return
            ' show current record wrt gridRow
            Dim i = DataGridView1.CurrentRow.Cells("hID").Value
            ' Only a positive hID moves the navigator. The ID is read from CurrentRow rather than
            ' from e.RowIndex.
            If i > 0 Then
                With RecNavigator1
                    .GotoID(i)
                End With

            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Calls koto when a line exists; with no lines, it clears the bill and discount amount boxes
    ''' to 0.
    ''' </summary>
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
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub txtBillRate_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBillRate.KeyDown

        Try
            ' F4 opens the popup, and N moves focus to the item discount percent and then calls
            ' koto.
            If e.KeyCode = Keys.F4 Then
                showPopUp()
            ElseIf e.KeyCode = Keys.N Then
                txtIDiscPer.Focus()
                koto()
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' A single handler covers the validation of every quantity, rate, discount and tax field and
    ''' also the remark selection change, so each of these edits calls koto.
    ''' </summary>
    Private Sub txtQty_Validated(sender As Object, e As EventArgs) Handles txtQty.Validated, txtTotQty.Validated, txtFree.Validated, txtTaxSuff.Validated, txtNccdPercent.Validated, txtCessPercent.Validated, txtBillRate.Validated _
        , txtIDiscPer.Validated, txtTdiscAmt.Validated, txtTDiscPer.Validated, TxtExtraDiscount.Validated, cboTaxPercent.Validated, cboRemarks.SelectedIndexChanged
        koto()
    End Sub

End Class
End Namespace
