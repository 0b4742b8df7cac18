' Saves the general options form by building one SQL UPDATE on the GeneralOptions table and
' running it. The column values come from three places: the current row of the binding source obs,
' the wallpaper and background controls, and the printer combo. The update is assembled piece by
' piece into s, and each piece must bring its own leading comma. Any exception cancels the save
' event and is shown to the user. The other handlers close the form, react when the business type
' is validated in edit mode, and clear the printer choice.
Imports System.ComponentModel
Imports HisabSys

Namespace HisabGST
Partial Public Class frmGeneralOptions
    Inherits HisabSys.oFormBase

    Private Sub oAEM1_OnEditSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            HisabSys.DataMaster.oSQL.CommaSeparatedList.SetValesUsingBS(obs)
            '--------------------------------------------------
            If (obs.Current Is Nothing) Then Exit Sub
            '--------------------------------------------------
            Dim s As String = "UPDATE GeneralOptions SET " & vbNewLine
            ' The statement has no WHERE clause, so it applies to every row of GeneralOptions.
            ' Only this first column passes False to GetExpr; the columns after it pass True, and
            ' a new column should be added in the True pattern.
            s += HisabSys.oLIB.GetExpr("[BusinessType]", obs, False)
            s += HisabSys.oLIB.GetExpr("[BillPrefix]", obs, True)
            s += HisabSys.oLIB.GetExpr("[BillSuffix]", obs, True)
            s += HisabSys.oLIB.GetExpr("[SaleRateType]", obs, True)
            s += HisabSys.oLIB.GetExpr("[DecimalQty]", obs, True)
            s += HisabSys.oLIB.GetExpr("[DecimalAmt]", obs, True)
            s += HisabSys.oLIB.GetExpr("[SaleTaxType]", obs, True)
            s += HisabSys.oLIB.GetExpr("[sal_round]", obs, True)
            s += HisabSys.oLIB.GetExpr("[pur_round]", obs, True)
            s += HisabSys.oLIB.GetExpr("[TaxAfterDiscPurchase]", obs, True)
            s += HisabSys.oLIB.GetExpr("[TaxAfterDiscSales]", obs, True)
            s += HisabSys.oLIB.GetExpr("[TaxonFreePurchase]", obs, True)
            s += HisabSys.oLIB.GetExpr("[TaxonFreeSales]", obs, True)
            s += HisabSys.oLIB.GetExpr("[TradeDisAfterIdisPurchase]", obs, True)
            s += HisabSys.oLIB.GetExpr("[TradeDisAfterIdisSales]", obs, True)
            s += HisabSys.oLIB.GetExpr("[SundryListType]", obs, True)
            s += HisabSys.oLIB.GetExpr("[TaxPercent]", obs, True)
            s += HisabSys.oLIB.GetExpr("[DefaultExpiry]", obs, True)
            s += HisabSys.oLIB.GetExpr("[ExpiryWarningDays]", obs, True)
            s += HisabSys.oLIB.GetExpr("[max_bill]", obs, True)
            s += HisabSys.oLIB.GetExpr("[dos_prn_model]", obs, True)
            s += HisabSys.oLIB.GetExpr("[SaleReturnDiscCalculation]", obs, True)
            s += HisabSys.oLIB.GetExpr("[SaleReturnTaxCalculation]", obs, True)
            s += HisabSys.oLIB.GetExpr("[SupportCESS]", obs, True)
            s += HisabSys.oLIB.GetExpr("[SupportSufferedTax]", obs, True)
            s += HisabSys.oLIB.GetExpr("[ShowCustomerListByRoute]", obs, True)
            s += HisabSys.oLIB.GetExpr("[PrintBillOnSale]", obs, True)
            s += HisabSys.oLIB.GetExpr("[PrinterType]", obs, True)
            s += HisabSys.oLIB.GetExpr("[SaleBill]", obs, True)
            s += HisabSys.oLIB.GetExpr("[ApprovalSlip]", obs, True)
            s += HisabSys.oLIB.GetExpr("[CrNote]", obs, True)
            s += HisabSys.oLIB.GetExpr("[PurchaseBill]", obs, True)
            s += HisabSys.oLIB.GetExpr("[DrNote]", obs, True)
            s += HisabSys.oLIB.GetExpr("[billRemarks]", obs, True)
            s += HisabSys.oLIB.GetExpr("[PrintBalanceOnBill]", obs, True)
            s += HisabSys.oLIB.GetExpr("[TCSpercent]", obs, True)
            s += HisabSys.oLIB.GetExpr("[AutomaticDisc]", obs, True)
            s += HisabSys.oLIB.GetExpr("[MailServer]", obs, True)
            s += HisabSys.oLIB.GetExpr("[CostCentre]", obs, True)
            s += HisabSys.oLIB.GetExpr("[UseHiddenDiscount]", obs, True)
            s += HisabSys.oLIB.GetExpr("[UseBarcodeBilling]", obs, True)
            s += HisabSys.oLIB.GetExpr("[PrintIRN]", obs, True)
            '--------------------------------------------------
            Dim script As String
            '--------------------------------------------------
            Dim ss As String = ""
            ' Only the bare file name of the wallpaper is stored, not its folder. When no
            ' wallpaper is chosen, ss stays empty and an empty value is saved.
            If (WallpaperFile.ToString().Length > 0) Then ss = HisabSys.oLIB.Files.JustFName(WallpaperFile.ToString().Trim())

            script = " [wall_pic]=" & HisabSys.oLIB.Strings.ToSave(ss) & vbNewLine
            ' Combo positions are stored as indexes, so the order of the combo items must not
            ' change. With no item selected, the index saved is -1.
            script += ", [wall_position]=" & cboBackPicLayout.SelectedIndex.ToString() & vbNewLine
            '---------------------------------------------------
            script += ", [bk_coloSolid]=" & WallbackColor.FillColor.ToArgb.ToString() & vbNewLine
            script += ", [bk_coloA]=" & WallbackColor.FillColorA.ToArgb.ToString() & vbNewLine
            script += ", [bk_coloB]=" & WallbackColor.FillColorB.ToArgb.ToString() & vbNewLine
            script += ", [bk_coloC]=" & WallbackColor.FillColorC.ToArgb.ToString() & vbNewLine

            script += ", [bk_fillType]=" & cboFillType.SelectedIndex.ToString() & vbNewLine
            script += ", [bk_fillLinType]=" & cboLenearType.SelectedIndex.ToString()
            '--------------------------------------------------------------------------
            Dim autobak As String = ""
            ' The auto_backup column is only written when the table has it, so the same statement
            ' still runs on a table without that column.
            If HisabSys.DataMaster.oSQL.CommaSeparatedList.IsColumnPresent("GeneralOptions", "auto_backup") Then
                If Not obs.Current Is Nothing Then
                    ' A DBNull value becomes 0, and Val turns text such as "3 " into 3 and text
                    ' such as "abc" into 0. This means the value written is always numeric.
                    autobak = Val(IIf(IsDBNull(obs.Current.item("auto_backup")), 0, obs.Current.item("auto_backup")).ToString().Trim()).ToString()
                    autobak = vbNewLine & ", [auto_backup]=" & autobak
                End If
            End If
            ' Joins the bound columns, the wallpaper and background columns, and the optional
            ' auto_backup column with commas and line breaks.
            s += "," & vbNewLine & script & autobak
            '-------------------------------------------------------

            '----------------------------
            If cboPrinter.SelectedIndex > -1 Then
                s += "," & vbNewLine & "[lpt_printer]=" & HisabSys.oLIB.Strings.ToSave(cboPrinter.Text.ToString())
            Else
                s += "," & vbNewLine & "[lpt_printer]=''"
            End If
            HisabSys.DataMaster.oSQL.Run.UpdateCommand(s)
            '-------------------------
            LocalUsrRole.ResetByCompanyChanged()
            Me.Refresh()
        Catch ex As Exception
            ' Setting Cancel reports the failed save back to the oAEM1 save event, and the
            ' exception is then shown.
            e.Cancel = True
            MyError.Show(ex, True)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub cboBusinessType_Validated(sender As Object, e As EventArgs) Handles cboBusinessType.Validated
        Try
            If (oAEM1.editmode) Then
                Dim nbt As Decimal = 0
                ' A SelectedValue that is not numeric throws here, and the Catch below shows the
                ' error.
                nbt = Convert.ToDecimal(cboBusinessType.SelectedValue.ToString())
                Select Case nbt
                    ' Each range covers one whole-number business type and its decimal sub-values,
                    ' so 3.5 falls in the 3 To 3.9 case. A value such as 3.95 matches no case.
                    Case 1 To 1.9D
                    Case 2 To 2.9D
                    Case 3 To 3.9D
                    Case 4 To 4.9D
                    Case 5 To 5.9D
                    Case 6 To 6.9D
                    Case 7 To 7.9D
                    Case 8 To 8.9D
                    Case 9 To 9.9D
                    Case 10 To 10.9D
                    Case 11 To 11.9D
                End Select
                Me.Refresh()
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the printer selection, so that the next save writes an empty lpt_printer value.
    ''' </summary>
    Private Sub btnPrinter_Click(sender As Object, e As EventArgs) Handles btnLptRemove.Click
        cboPrinter.SelectedIndex = -1
    End Sub

End Class
End Namespace
