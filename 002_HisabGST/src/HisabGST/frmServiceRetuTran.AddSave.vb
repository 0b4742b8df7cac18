' Saves one item line of a service return under the current journal, driven by the oAEM1
' add/edit/save events. When adding starts, the user picks an item, and its ItemsList row is
' loaded into obs1 along with the shared fields tmpItemID, lnConversionRatio and myMfgID.
' BeforeSave checks those values and the entered quantity and can cancel the save. OnAddSave then
' passes the form values to usp_InsertItemTran, writes detail rows on success, reloads the
' journal's line grid and updates the discount charts. OnAddEdit must therefore load obs1 first,
' because the save reads SaleUnitID from obs1.Current and the item from tmpItemID.
Imports HisabSys
Imports HisabSys.DataMaster
Imports System.Data.SqlClient
Namespace HisabGST
Partial Public Class frmServiceRetuTran
    Inherits oFormBase

#Region " Form level Declaration "

#End Region

#Region " On Form OAEM "
    ''' <summary>
    ''' Runs on both add and edit: it first sets which tax inputs can be typed into from the option
    ''' flags, and only in add mode resets the line and asks for an item.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        ' NCCD and cess percents are editable only when oOPTION1.SupportCST is on; otherwise the
        ' fields are locked.
        If oOPTION1.SupportCST = True Then
            Me.txtNccdPercent.Enabled = True
            Me.txtCessPercent.Enabled = True
        Else
            Me.txtNccdPercent.Enabled = False
            Me.txtCessPercent.Enabled = False
        End If

        ' Tax suffered can be typed only when oOPTION1.SupportSufferedTax is on.
        If oOPTION1.SupportSufferedTax = True Then
            Me.txtTaxSuff.Enabled = True
        Else
            Me.txtTaxSuff.Enabled = False
        End If

        Try
            ' Edit mode skips the block below, so the item, ratio and manufacturer from the line
            ' being edited stay as they are.
            If oAEM1.addmode = True Then
                InitializeVariable()
                ' Clearing the expiry makes dtExpDt.IsEmpty true, so unless the user enters a
                ' date, OnAddSave sends a null @expdt.
                Me.dtExpDt.Value = Nothing
                Me.cboRemarks.SelectedIndex = 2

                Dim lnid As Integer = 0
                ' ShowItemList returns the chosen item's hID; any value of zero or below means
                ' nothing was picked.
                lnid = ShowItemList()
                If lnid > 0 Then

                    ' Loads the picked item's ItemsList row into obs1, which later steps read,
                    ' including the save handler's SaleUnitID.
                    obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & lnid, -100)
                    tmpItemID = obs1.Current("hID")
                    Me.cboTaxPercent.SelectedValue = obs1.Current("taxID")
                    ' The conversion ratio is kept for the stock check in BeforeSave, which scales
                    ' both old and new quantities by it.
                    lnConversionRatio = obs1.Current("ConversionRatio")
                    myMfgID = oSQL.Run.GetValue("SELECT mfgID FROM items WHERE hID = " & tmpItemID.ToString)

                    ' These calls run only once tmpItemID, the tax combo and the ratio are set.
                    tagItems()
                    FillDiscounts()

                Else
                    ' The WHERE 1 = 0 query gives obs1 the column layout with no rows, so it holds
                    ' no item from an earlier pick, and tmpItemID is reset to 0 before the add is
                    ' cancelled.
                    obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0", -100)
                    tmpItemID = 0
                    oAEM1.PerformCancel()
                End If
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the line before it is written; setting e.Cancel to True stops the save, and any
    ''' exception also cancels it.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            koto() '' calls the coded
            ' Current stock is the sum of SignedSaleQty for this item and myReferance; this total
            ' is the limit for the edit-mode check below.
            Dim CurrentItemStock As Object = oSQL.Run.GetValue("Select sum(SignedSaleQty) FROM ItemTran WHERE itemID = " & tmpItemID.ToString & " AND referance = " & oLIB.Strings.ToSave(myReferance).ToString)
            Dim bln As Boolean = False

            ' A blank batch is saved as "." so @batch and @mybatch are never empty strings.
            If txtBatch.Text.Trim() = "" Then
                txtBatch.Text = "."
            End If

            ' Zero or negative total quantity is refused here, before the stock check runs.
            If txtTotQty.Value > 0 = False Then
                MessageBox.Show("Blank quantity")
                bln = False

            ElseIf (oAEM1.editmode = True And oAEM1.addmode = False) Then
                ' Compares the drop in stock, in converted units, with current stock. Example:
                ' StockBeforeEdit 10, ratio 12, new total 4 gives 120 - 48 = 72; with current
                ' stock 60, 72 > 60 blocks the save, while with 80 it passes.
                If StockBeforeEdit * lnConversionRatio - (txtTotQty.Value * lnConversionRatio) > CurrentItemStock Then
                    oLIB.Msg.Show("Adequete stock Not available", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                    bln = False : txtQty.Focus()
                Else : bln = True
                End If
            Else
                bln = True
            End If
            ' The outcome is set here when no exception is raised above. An exception cancels the save.
            e.Cancel = Not bln
        Catch ex As Exception
            ' On an exception the save is cancelled before the error is shown, so no half-checked
            ' line is written.
            e.Cancel = True
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the input parameters from the form and obs1, calls usp_InsertItemTran, then refreshes
    ''' the grid and the discount charts.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            ''---Set temp variable freom user interface
            Dim myExpDate As Object

            ' After the call, indexes 0, 1 and 2 are read as the success flag, the value for the
            ' detail insert and the message text, so this list must already hold those entries
            ' ahead of the inputs added below.
            Dim parOut As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)

            Dim par1 As SqlParameter = oSQL.Paramertic.MkParam("@JournalID", SqlDbType.Int, _myJournalID, ParameterDirection.Input)
            Dim par1a As SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)

            Dim par2 As SqlParameter = oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, tmpItemID.ToString, ParameterDirection.Input)
            Dim par3 As SqlParameter = oSQL.Paramertic.MkParam("@barcodeID", SqlDbType.NVarChar, "", ParameterDirection.Input)

            Dim par7 As SqlParameter = oSQL.Paramertic.MkParam("@batch", SqlDbType.NVarChar, txtBatch.Text.ToString, ParameterDirection.Input)
            Dim par7a As SqlParameter = oSQL.Paramertic.MkParam("@mybatch", SqlDbType.VarChar, txtBatch.Text.ToString, ParameterDirection.Input)


            ' An empty expiry date is sent as SQL null; otherwise the date is passed as its long
            ' date string.
            If dtExpDt.IsEmpty = True Then
                myExpDate = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                myExpDate = oSQL.Paramertic.MkParam("@expdt", SqlDbType.Date, dtExpDt.Value.ToLongDateString, ParameterDirection.Input)
            End If
            ' Free quantity goes in separately, while the total quantity feeds several stock and
            ' bill fields below.
            Dim par8 As SqlParameter = oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, txtQty.Value, ParameterDirection.Input)
            Dim par9 As SqlParameter = oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, txtFree.Value, ParameterDirection.Input)
            Dim par10 As SqlParameter = oSQL.Paramertic.MkParam("@totqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)  '' introduced (stock in main unit)

            ' Stock, sale and bill quantities all take the same txtTotQty value, and both the sale
            ' and bill unit take SaleUnitID from the ItemsList row in obs1.
            Dim par10a As SqlParameter = oSQL.Paramertic.MkParam("@totSaleQty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)  '' introduced (stock in sales unit)
            Dim par10b As SqlParameter = oSQL.Paramertic.MkParam("@SaleUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString, ParameterDirection.Input)

            Dim par16 As SqlParameter = oSQL.Paramertic.MkParam("@billqty", SqlDbType.Decimal, txtTotQty.Value, ParameterDirection.Input)
            Dim par16b As SqlParameter = oSQL.Paramertic.MkParam("@billUnitID", SqlDbType.Int, obs1.Current("SaleUnitID").ToString, ParameterDirection.Input)

            Dim par11 As SqlParameter = oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, txtBillRate.Value, ParameterDirection.Input)
            ' @TaxRate takes the net rate, and @prate below and @PrevRate both take txtPrate.
            Dim par11a As SqlParameter = oSQL.Paramertic.MkParam("@TaxRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)

            Dim par11b As SqlParameter = oSQL.Paramertic.MkParam("@prate", SqlDbType.Decimal, txtPrate.Value, ParameterDirection.Input)   '' for ver 1.0.3314+
            ' MRP values are always sent as 0 from this form.
            Dim par12 As SqlParameter = oSQL.Paramertic.MkParam("@mrpall", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim par12a As SqlParameter = oSQL.Paramertic.MkParam("@mrpbeforetax", SqlDbType.Decimal, 0, ParameterDirection.Input)


            Dim par15 As SqlParameter = oSQL.Paramertic.MkParam("@idiscPercent", SqlDbType.Decimal, txtIDiscPer.Value, ParameterDirection.Input)
            Dim par15a As SqlParameter = oSQL.Paramertic.MkParam("@TradeDiscPercent", SqlDbType.Decimal, txtTDiscPer.Value, ParameterDirection.Input)
            Dim par15b As SqlParameter = oSQL.Paramertic.MkParam("@SplDiscAmt", SqlDbType.Decimal, TxtExtraDiscount.Value, ParameterDirection.Input)

            Dim par18 As SqlParameter = oSQL.Paramertic.MkParam("@TaxID", SqlDbType.Int, cboTaxPercent.SelectedValue.ToString, ParameterDirection.Input)
            ' Tax-after-discount and tax-on-free flags come from the purchase options, not the
            ' form.
            Dim par18a As SqlParameter = oSQL.Paramertic.MkParam("@TaxAfterDisc", SqlDbType.Bit, oOPTION1.TaxAfterDiscPurchase, ParameterDirection.Input)
            Dim par18b As SqlParameter = oSQL.Paramertic.MkParam("@TaxonFree", SqlDbType.Bit, oOPTION1.TaxonFreePurchase, ParameterDirection.Input)


            Dim par18c As SqlParameter = oSQL.Paramertic.MkParam("@TaxPercent", SqlDbType.Decimal, Me.TxtTaxPercent.Value, ParameterDirection.Input)
            Dim par19 As SqlParameter = oSQL.Paramertic.MkParam("@TaxAmt", SqlDbType.Decimal, Me.txtTaxAmt.Value, ParameterDirection.Input)
            Dim par19a As SqlParameter = oSQL.Paramertic.MkParam("@cst_rt", SqlDbType.Decimal, Me.txtTaxSuff.Value, ParameterDirection.Input)

            Dim par20 As SqlParameter = oSQL.Paramertic.MkParam("@gross_amt", SqlDbType.Decimal, txtGrossAmt.Value, ParameterDirection.Input)

            Dim par22 As SqlParameter = oSQL.Paramertic.MkParam("@NCCDPercent", SqlDbType.Decimal, txtNccdPercent.Value, ParameterDirection.Input)
            Dim par22a As SqlParameter = oSQL.Paramertic.MkParam("@NCCDAmt", SqlDbType.Decimal, txtNccdAmt.Value, ParameterDirection.Input)

            Dim par23 As SqlParameter = oSQL.Paramertic.MkParam("@CessPercent", SqlDbType.Decimal, txtCessPercent.Value, ParameterDirection.Input)
            Dim par24 As SqlParameter = oSQL.Paramertic.MkParam("@TradeRate", SqlDbType.Decimal, txtTradeRate.Value, ParameterDirection.Input)
            Dim par24n As SqlParameter = oSQL.Paramertic.MkParam("@NetTradeRate", SqlDbType.Decimal, txtNetTradeRate.Value, ParameterDirection.Input)

            Dim par24a As SqlParameter = oSQL.Paramertic.MkParam("@NetRate", SqlDbType.Decimal, txtNetRate.Value, ParameterDirection.Input)
            Dim par24c As SqlParameter = oSQL.Paramertic.MkParam("@PrevRate", SqlDbType.Decimal, txtPrate.Value, ParameterDirection.Input)
            Dim par24b As SqlParameter = oSQL.Paramertic.MkParam("@TaxableAmt", SqlDbType.Decimal, TxtTaxableAmt.Value, ParameterDirection.Input)
            Dim par25 As SqlParameter = oSQL.Paramertic.MkParam("@NetAmt", SqlDbType.Decimal, txtNetAmt.Value, ParameterDirection.Input)

            Dim par26 As SqlParameter = oSQL.Paramertic.MkParam("@BinID", SqlDbType.Int, 78, ParameterDirection.Input)
            Dim par27 As SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)

            Dim par30 As SqlParameter = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by, ParameterDirection.Input)
            Dim par31 As SqlParameter = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)

            Dim par33 As SqlParameter = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCessAmt.Value, ParameterDirection.Input)
            Dim par36 As SqlParameter = oSQL.Paramertic.MkParam("@remarks", SqlDbType.VarChar, cboRemarks.SelectedItem.ToString, ParameterDirection.Input)

            ' The line's @referance is the value of GUIDs.GUID at save time.
            Dim par37 As SqlParameter = oSQL.Paramertic.MkParam("@referance", SqlDbType.VarChar, GUIDs.GUID, ParameterDirection.Input)

            Dim par6a As Object
            ' Lines marked Damage or Expiry are sent with @isvalid 0; every other remark sends 1.
            If cboRemarks.SelectedItem.ToString = "Damage" Or cboRemarks.SelectedItem.ToString = "Expiry" Then
                par6a = oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 0, ParameterDirection.Input)
            Else
                par6a = oSQL.Paramertic.MkParam("@isvalid", SqlDbType.Bit, 1, ParameterDirection.Input)
            End If
            Dim par6b As SqlParameter = oSQL.Paramertic.MkParam("@itemtype", SqlDbType.Int, 2, ParameterDirection.Input) ''2 for sale

            ' Excise, MultiMRP and additional cess values are always 0 from this form.
            Dim par0a As SqlParameter = oSQL.Paramertic.MkParam("@Excise", SqlDbType.Decimal, 0, ParameterDirection.Input) ''aded on ver 1.0.3314
            Dim par0b As SqlParameter = oSQL.Paramertic.MkParam("@EDamt", SqlDbType.Decimal, 0, ParameterDirection.Input) ''aded on ver 1.0.3314
            Dim par0c As SqlParameter = oSQL.Paramertic.MkParam("@MultiMRP", SqlDbType.Int, 0, ParameterDirection.Input)  ''aded on Ver 1.0.3346

            Dim par0d As SqlParameter = oSQL.Paramertic.MkParam("@AddlCessRt", SqlDbType.Decimal, 0, ParameterDirection.Input)  '' added on Ver 1.1.6307 (secondary detail)
            Dim par0e As SqlParameter = oSQL.Paramertic.MkParam("@AddlCessAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)

            ''---Now add these parameter to collection
            parOut.Add(par1)
            parOut.Add(par1a)

            parOut.Add(par2)
            parOut.Add(par3)

            parOut.Add(par7)
            parOut.Add(par7a)
            parOut.Add(myExpDate)

            parOut.Add(par8)
            parOut.Add(par9)
            parOut.Add(par10)

            parOut.Add(par10a)
            parOut.Add(par10b)
            parOut.Add(par16)
            parOut.Add(par16b)

            parOut.Add(par11)
            parOut.Add(par11a)

            parOut.Add(par11b)
            parOut.Add(par12)
            parOut.Add(par12a)

            parOut.Add(par15)
            parOut.Add(par15a)
            parOut.Add(par15b)

            parOut.Add(par18)
            parOut.Add(par18a)
            parOut.Add(par18b)

            parOut.Add(par18c)
            parOut.Add(par19)
            parOut.Add(par19a)
            parOut.Add(par20)

            parOut.Add(par22)
            parOut.Add(par22a)
            parOut.Add(par23)

            parOut.Add(par24)
            parOut.Add(par24n)

            parOut.Add(par24a)
            parOut.Add(par24c)
            parOut.Add(par24b)
            parOut.Add(par25)
            parOut.Add(par26)

            parOut.Add(par27)
            parOut.Add(par30)
            parOut.Add(par31)
            parOut.Add(par33)
            parOut.Add(par36)

            parOut.Add(par37)
            parOut.Add(par6a)
            parOut.Add(par6b)

            parOut.Add(par0a)
            parOut.Add(par0b)
            parOut.Add(par0c)

            parOut.Add(par0d)
            parOut.Add(par0e)

            ' The procedure fills the leading entries of parOut, which are read back below.
            oSQL.Paramertic.RunStored("usp_InsertItemTran", eConnString.BussinessOrData, parOut, -100)

            ' A false flag means the procedure refused the line; its text at index 2 is shown and
            ' no detail rows are written.
            Dim isValid As SqlTypes.SqlBoolean = parOut(0).SqlValue
            If isValid = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(parOut(2).Value.ToString)
            Else
                ' On success the value returned at index 1 is passed on to write the ItemTran and
                ' ItemTranDetail rows.
                InsertUpdateItemtranDetails(parOut(1).Value) ''insert in itemTran and ItemTranDetail table
            End If

            ''---to disbled forner cell after adding records
            Me.DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedger WHERE journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY HID", eConnString.BussinessOrData, -100)
            ' The grid is reloaded from ItemLedger for this journal in hID order, so moving to the
            ' bottom row shows the line just added.
            Me.DataGridView1.GoRowBottom()

            ' The chart updates run after the grid refresh whether or not the procedure reported
            ' success.
            InsertUpdateTradeDiscChart() '' for insert/update in Trade discount chart
            InsertUpdateItemDiscChart() ''for insert/update itemdisc chart
            ' Focus returns to the Add button so the next line can be started.
            Me.btnAdd.Select()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
#End Region
End Class
End Namespace
