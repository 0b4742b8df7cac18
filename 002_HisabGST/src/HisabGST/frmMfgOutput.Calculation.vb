' Calculation and helper code for the manufacturing output form: koto turns the quantity, rate,
' discount, NCCD, tax and cess fields of one line into the derived amounts and rates, and TagTotal
' fills the totals for the journal. The current row of obs supplies the item ID, and obs1 holds
' that item's ItemsList row, whose ConversionRatio scales quantities and rates. obs1 is loaded in
' Shown and again in BeforeEdit, and koto does nothing until both binding sources have a row. The
' remaining handlers open item screens, reset focus after a cancel, look up a vendor's item
' discount and write the HSN back to the item.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.DataMaster.oSQL
Imports HisabSys.DataMaster.oSQL.Run
Imports HisabSys.oLIB
Imports HisabGST.HisabError

Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid


Namespace HisabGST
Partial Public Class frmMfgOutput
    Inherits oFormBase


    ''' <summary>
    ''' Recomputes every derived line field in a fixed order, because later steps read the text
    ''' already written by earlier ones. Discounts are stored as negative numbers and added, never
    ''' subtracted. For example, qty 10 at rate 50 gives a bill of 500, and an item discount of 5
    ''' becomes -5 and -25.
    ''' </summary>
    Private Sub koto()

        ' Both sources must have a row, because obs1.Current supplies ConversionRatio and hID
        ' below.
        If obs.Count > 0 And obs1.Count > 0 Then
            Try
                ' Val takes the leading number from the combo text, so a label after the
                ' percentage does not stop the parse.
                TxtTaxPercent.Text = Val(cboTaxPercent.Text)

                txtTotQty.Text = txtQty.Value + txtFree.Value
                txtBillAmount.Text = txtQty.Value * txtBillRate.Value
                ' A positive percent typed by the user is flipped to negative here, so running
                ' koto again leaves an already negative value as it is.
                If txtIDiscPer.Value > 0 Then
                    txtIDiscPer.Text = -1 * txtIDiscPer.Value
                    txtIDiscAmt.Text = txtIDiscPer.Value * txtBillAmount.Value * 0.01
                Else
                    txtIDiscAmt.Text = txtIDiscPer.Value * txtBillAmount.Value * 0.01
                End If
                ' With this option the trade discount applies to the bill after the item discount.
                ' In the example above, -2% of (500 - 25) gives -9.5 instead of -10.
                If ModuleMain1.oOPTION1.TradeDisAfterIdisPurchase = True Then
                    If txtTDiscPer.Value > 0 Then
                        txtTDiscPer.Text = -1 * txtTDiscPer.Value
                        txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) / 100
                    Else
                        txtTdiscAmt.Text = (txtTDiscPer.Value * (txtBillAmount.Value + txtIDiscAmt.Value)) / 100
                    End If
                Else
                    If txtTDiscPer.Value > 0 Then
                        txtTDiscPer.Text = -1 * txtTDiscPer.Value
                        txtTdiscAmt.Text = txtTDiscPer.Value * txtBillAmount.Value * 0.01
                    Else
                        txtTdiscAmt.Text = txtTDiscPer.Value * txtBillAmount.Value * 0.01
                    End If
                End If
                ' Special discount is entered as an amount and only its sign is forced negative.
                If txtSplDiscAmt.Value > 0 Then
                    txtSplDiscAmt.Text = (-1 * txtSplDiscAmt.Value)
                ElseIf txtSplDiscAmt.Value = 0 Then
                    txtSplDiscAmt.Text = 0
                End If
                txtTotDiscAmt.Text = txtIDiscAmt.Value + txtTdiscAmt.Value + txtSplDiscAmt.Value

                ' NCCD is a percentage of the bill amount before any discount.
                If txtNccdPercent.Value > 0 Then
                    txtNccdAmt.Text = txtNccdPercent.Value * txtBillAmount.Value * 0.01
                ElseIf txtNccdPercent.Value = 0 Then
                    txtNccdAmt.Text = 0
                End If

                ' Type 0 taxes the bill rate. Free quantity is included only when
                ' TaxonFreePurchase is set, and the negative discount total lowers the taxable
                ' amount only when TaxAfterDiscPurchase is set.
                If ModuleMain1.oOPTION1.SaleTaxType = 0 Then
                    If ModuleMain1.oOPTION1.TaxAfterDiscPurchase Then
                        If ModuleMain1.oOPTION1.TaxonFreePurchase Then
                            TxtTaxableAmt.Text = txtTotQty.Value * txtBillRate.Value + txtTotDiscAmt.Value + txtNccdAmt.Value + txtTaxSuff.Value
                        Else
                            TxtTaxableAmt.Text = txtQty.Value * txtBillRate.Value + txtTotDiscAmt.Value + txtNccdAmt.Value + txtTaxSuff.Value
                        End If
                    Else
                        If ModuleMain1.oOPTION1.TaxonFreePurchase Then
                            TxtTaxableAmt.Text = txtTotQty.Value * txtBillRate.Value + txtNccdAmt.Value + txtTaxSuff.Value
                        Else
                            TxtTaxableAmt.Text = txtQty.Value * txtBillRate.Value + txtNccdAmt.Value + txtTaxSuff.Value
                        End If
                    End If
                    txtTaxAmt.Text = Me.TxtTaxableAmt.Value * Me.TxtTaxPercent.Value * 0.01

                    If txtCessPercent.Value > 0 Then

                        ' The YN1 flag in ItemDetails picks cess on MRP over cess on the taxable
                        ' amount. A missing row falls back to the taxable amount.
                        Dim ob As Object = oSQL.Run.GetValue("SELECT YN1 FROM ItemDetails WHERE itemID = " + obs1.Current("hID").ToString, eConnString.BussinessOrData)

                        If ob IsNot Nothing Then
                            If ob = True Then
                                Dim mrp As Decimal = Decimal.Zero
                                If txtMrpAll.Value > 0 Then
                                    ' MRP is divided by ConversionRatio and then multiplied by the
                                    ' entered quantity. For example, MRP 60, ratio 6 and qty 10
                                    ' give a cess base of 100.
                                    mrp = txtMrpAll.Value / obs1.Current("ConversionRatio") * txtQty.Value
                                    'if then cess on mrp else ordinary cess
                                    txtCessAmt.Text = (txtCessPercent.Value * mrp) * 0.01
                                End If
                            Else
                                txtCessAmt.Text = (txtCessPercent.Value * TxtTaxableAmt.Value) * 0.01
                            End If
                        Else
                            txtCessAmt.Text = (txtCessPercent.Value * TxtTaxableAmt.Value) * 0.01
                        End If

                    ElseIf txtCessPercent.Value = 0 Then
                        txtCessAmt.Text = 0
                    End If


                ElseIf ModuleMain1.oOPTION1.SaleTaxType = 1 Then

                    ' Type 1 taxes MRP times quantity. NCCD and tax suffix are added only in the
                    ' tax-after-discount branch, and cess is not recomputed on this path.
                    If ModuleMain1.oOPTION1.TaxAfterDiscPurchase Then
                        If ModuleMain1.oOPTION1.TaxonFreePurchase Then
                            TxtTaxableAmt.Text = txtMrpAll.Text * txtTotQty.Value + txtTotDiscAmt.Value + txtNccdAmt.Value + txtTaxSuff.Value
                        Else
                            TxtTaxableAmt.Text = txtMrpAll.Text * txtQty.Value + txtTotDiscAmt.Value + txtNccdAmt.Value + txtTaxSuff.Value
                        End If
                    Else
                        If ModuleMain1.oOPTION1.TaxonFreePurchase Then
                            TxtTaxableAmt.Text = txtMrpAll.Text * txtTotQty.Value
                        Else
                            TxtTaxableAmt.Text = txtMrpAll.Text * txtQty.Value
                        End If
                    End If
                    txtTaxAmt.Text = Me.TxtTaxableAmt.Value * Me.TxtTaxPercent.Value * 0.01
                End If

                If txtAddlCessRt.Value > 0 Then
                    Dim TEMPDATA As Object = Nothing
                    ' AddlCessOn decides per-unit against percentage additional cess. For example,
                    ' rate 2 with qty 10 gives 20 per unit, and 2% of a 500 bill gives 10.
                    TEMPDATA = oSQL.Run.GetValue("SELECT AddlCessOn FROM items WHERE hID= " + obs1.Current("hID").ToString, eConnString.BussinessOrData)
                    If TEMPDATA.ToString.Trim <> "" Then
                        If (TEMPDATA.ToString.Trim = "Per Main Unit" Or TEMPDATA = "Per Alt Unit") Then
                            txtAddlCessAmt.Text = txtAddlCessRt.Value * txtQty.Value
                        Else
                            txtAddlCessAmt.Text = txtAddlCessRt.Value * txtBillAmount.Value * 0.01
                        End If
                    End If
                Else
                    txtAddlCessAmt.Text = 0
                End If

                ' Discounts are already negative, so a plain sum gives the net payable line
                ' amount.
                txtNetAmt.Text = txtBillAmount.Value + txtTaxAmt.Value + txtTotDiscAmt.Value + txtCessAmt.Value + txtNccdAmt.Value + txtTaxSuff.Value + txtAddlCessAmt.Value
                If txtNetAmt.Value > 0 And txtTotQty.Value > 0 Then
                    ' Net rate is per converted unit. For example, net 600 over a total quantity
                    ' of 12 at ratio 6 gives 600 / 72 = 8.33.
                    txtNetRate.Text = txtNetAmt.Value / (txtTotQty.Value * obs1.Current("ConversionRatio"))
                Else
                    txtNetRate.Text = 0
                End If

                ' Gross takes the three taxes back out of net, leaving bill plus discounts, NCCD
                ' and tax suffix.
                txtGrossAmt.Text = txtNetAmt.Value - txtTaxAmt.Value - txtCessAmt.Value - txtAddlCessAmt.Value
                If txtGrossAmt.Value > 0 And txtTotQty.Value > 0 Then
                    txtPrate.Text = txtGrossAmt.Value / (txtTotQty.Value * obs1.Current("ConversionRatio"))
                Else
                    txtPrate.Text = 0
                End If
                If obs1.Count > 0 And txtTotQty.Value > 0 Then
                    ' Sale quantity is the total quantity, free included, expressed in converted
                    ' units.
                    txtSaleQty.Text = txtTotQty.Value * obs1.Current("ConversionRatio")
                End If
            Catch ex As Exception
                clsCommon.ShowError(ex)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' F4 opens the item master only when ItemScreen is 1. The form is dimmed while the dialog is
    ''' open and then restored and reactivated.
    ''' </summary>
    Private Sub txtProductName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProductName.KeyDown
        Try
            If e.KeyCode = Keys.F4 Then
                Me.Opacity = 0.1
                Select Case ModuleMain1.oOPTION1.ItemScreen
                    Case 1
                        Dim frmItems As New frmItems1
                        frmItems.ShowDialog()
                        frmItems.Dispose()
                        frmItems = Nothing
                End Select
                Me.Opacity = 1
                Me.Activate()
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the item master on the current row's item when there is one. With no rows, myitemid
    ''' stays 0 and the dialog opens without a preset item.
    ''' </summary>
    Private Sub btnItem_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItem.Click
        Dim myitemid As Integer = 0
        If obs.Count > 0 Then
            myitemid = obs.Current("itemID")
        Else
            myitemid = 0
        End If

        Try
            Dim frmItems As New frmItems1

            If myitemid > 0 Then
                frmItems.myItemid = myitemid
            End If

            frmItems.ShowDialog()
            frmItems.Dispose()
            frmItems = Nothing
            Me.Focus()
            Me.Refresh()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' After a cancel, Esc is routed to the exit button again and focus returns to Add, ready for
    ''' the next entry.
    ''' </summary>
    Private Sub oAEM1_AfterReadyDataOnCancel() Handles oAEM1.AfterReadyDataOnCancel

        Try


            Me.CancelButton = btnExit

            oAEM1.CancelByEsc = True
            btnAdd.Select()

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the per-journal aggregate view for _myJournalID. The discount total uses the same
    ''' TradeDisAfterIdisPurchase switch as koto, so it sums the matching trade discount column.
    ''' With no row, every total shows 0.
    ''' </summary>
    Private Sub TagTotal()
        Try
            obsTotal.DataSource = oSQL.openQuery("SELECT JournalID,JournalGUID,TotMRP,TotTrade,TotIDISC,TotTdisAfteIdis,TotSpDisc,TotTDiscNormal,TotNccd,TotTaxSuff,NetAmt,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE JournalID = " + _myJournalID.ToString, -100)
            If obsTotal.Count > 0 Then
                txtTotMRP.Text = obsTotal.Current("TotMRP")
                txtTotTrade.Text = obsTotal.Current("TotTrade")
                If ModuleMain1.oOPTION1.TradeDisAfterIdisPurchase Then
                    txtTotDisc.Text = obsTotal.Current("TotIDISC") + obsTotal.Current("TotTdisAfteIdis") + obsTotal.Current("TotSpDisc")
                Else
                    txtTotDisc.Text = obsTotal.Current("TotIDISC") + obsTotal.Current("TotTDiscNormal") + obsTotal.Current("TotSpDisc")
                End If
                ' Additions are NCCD plus tax suffix, the two positive extras on top of the bill.
                txtTotAddition.Text = obsTotal.Current("TotNccd") + obsTotal.Current("TotTaxSuff")
                txtTotNet.Text = obsTotal.Current("NetAmt")
                txtTotTax.Text = obsTotal.Current("TotTax")
                txtTotCess.Text = obsTotal.Current("TotCess")
            Else
                txtTotMRP.Text = 0
                txtTotTrade.Text = 0
                txtTotDisc.Text = 0
                txtTotAddition.Text = 0
                txtTotNet.Text = 0
                txtTotTax.Text = 0
                txtTotCess.Text = 0
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the item list grid in Purchase mode and returns the user's choice. If an exception is
    ''' raised, the function falls through and returns the Integer default 0.
    ''' </summary>
    Private Function ShowItemList() As Integer
        Try
            Dim frm As New frmItemListGrid
            frm.myEntryMode = "Purchase"
            frm.ShowDialog()
            frm.Dispose()
            Return frm.myChoice
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads obs1 for the current item. With no rows, the always-false WHERE 1 = 0 gives an empty
    ''' source with the same columns, so koto's guard skips all calculation.
    ''' </summary>
    Private Sub frmMfgOutput_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        SplashScreenManager1.CloseWaitForm()
        If obs.Count > 0 Then
            obs1.DataSource = oSQL.openQuery("SELECT hID,nm,hsn,ConversionRatio,SaleUnitID,cess,nccd,purchaseunit,taxpercent,taxID,UnitSymbol,unitID,SaleUnit FROM ItemsList WHERE hID = " + obs.Current("itemID").ToString, -100)
        Else
            obs1.DataSource = oSQL.openQuery("SELECT hID,nm,hsn,ConversionRatio,SaleUnitID,cess,nccd,purchaseunit,taxpercent,taxID,UnitSymbol,unitID,SaleUnit FROM ItemsList WHERE 1 = 0", -100)
        End If
    End Sub

    ''' <summary>
    ''' Cancels the edit when there is no record. Otherwise it reloads obs1 for the current item
    ''' before the user changes anything.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit

        Try
            Me.RecNavigator1.DeRefresh()
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            Else
                obs1.DataSource = oSQL.openQuery("SELECT hID,nm,hsn,ConversionRatio,SaleUnitID,cess,nccd,purchaseunit,taxpercent,taxID,UnitSymbol,unitID,SaleUnit FROM ItemsList WHERE hID = " + obs.Current("ItemID").ToString, -100) 'mandotory
                lblUnit.Text = obs1.Current("UnitSymbol")
                lnItemID = obs.Current("itemID")
                ' Keeps the total quantity as it was before editing, so it can be compared after
                ' the change.
                StockBeforeEdit = Me.txtTotQty.Value
                myReferance = obs.Current("referance").ToString
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the trimmed HSN text to the item's hsn column. Errors are shown with their stack
    ''' trace and are not rethrown.
    ''' </summary>
    Private Sub UpdateItem(ByVal tmpItemID As Integer)
        Dim myssql As New sUpdateSQL
        myssql.TABLEc = "items"
        myssql.SETc = oLIB.GetExpr("hsn", txtHSN.Text.ToString.Trim, eDataType.Strings)
        myssql.WHEREc = "hID = " + tmpItemID.ToString
        Try
            DataMaster.oSQL.Run.UpdateCommand(myssql.GetSql)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            MessageBox.Show("Stack Trace: " & Chr(13) & Chr(10) & ex.StackTrace)

        Finally

        End Try
        Try
            DataMaster.oSQL.Run.UpdateCommand(myssql.GetSql)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            MessageBox.Show("Stack Trace: " & Chr(13) & Chr(10) & ex.StackTrace)

        Finally

        End Try
    End Sub

    Private Sub txtIDiscPer_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIDiscPer.KeyDown
        Try
            ' Pressing N treats the number typed in the percent box as an amount and converts it
            ' to a percent of rate times qty. For example, 25 on rate 50 and qty 10 gives 25 * 100
            ' / 500 = 5.
            If e.KeyCode = Keys.N Then
                If txtIDiscPer.Value > 0 And txtBillRate.Value > 0 And txtQty.Value > 0 Then
                    txtIDiscPer.Text = (txtIDiscPer.Value * 100) / (txtBillRate.Value * txtQty.Value)
                    ' Moves the caret to the end of the converted text before focus passes to the
                    ' trade discount box.
                    txtIDiscPer.Select(Len(txtIDiscPer.Text), 0)
                    txtTDiscPer.Focus()
                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the vendor's item discount percent for the item, or 0 when no row with a non-null
    ''' percent exists. If an exception is raised, the Decimal default 0 is returned.
    ''' </summary>
    Private Function TagItemDiscount(ByVal myVendorID As Integer, ByVal myitemID As Integer) As Decimal
        Try
            Dim KProductDisc As Decimal
            KProductDisc = Decimal.Zero
            ' The count is checked first so the percent is read only when such a row is there.
            Dim obj As Object = oSQL.Run.GetValue("SELECT count(vendorid) FROM item_discount WHERE vendorid= " + myVendorID.ToString + " AND itemID = " + myitemID.ToString + " AND (idiscPercent is not null)", eConnString.BussinessOrData)
            If obj IsNot Nothing Then
                If obj > 0 Then
                    KProductDisc = oSQL.Run.GetValue("SELECT idiscPercent FROM item_discount WHERE vendorid= " + myVendorID.ToString + " AND itemID = " + myitemID.ToString, eConnString.BussinessOrData)
                End If
            End If
            Return KProductDisc
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Function

End Class
End Namespace
