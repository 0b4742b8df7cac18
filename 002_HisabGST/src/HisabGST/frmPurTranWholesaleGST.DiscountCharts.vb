' Keeps vendor discount charts for the wholesale GST purchase form and adds two form handlers.
' Trade discounts are looked up per manufacturer first and then per vendor. The form's trade and
' item discount boxes are written back to the item, manufacturer or vendor chart, chosen by
' myTradeDisc and myItemDisc. Each write counts the existing rows first, then updates a row if one
' is found or inserts a new one. A right-click on the item button previews an item ledger report,
' and the add handler checks for a current record when "add same" is ticked.
Imports HisabSys
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.SqlClient
Imports HisabSys.oSQL
Imports HisabGST.HisabError
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports HisabGstES
Imports HisabSAP


Namespace HisabGST
Partial Public Class frmPurTranWholesaleGST
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Finds the item's manufacturer, then returns the vendor's TradeDiscPercent from mfg_discount
    ''' if a row exists for that vendor and manufacturer; if not, it falls back to trade_discount
    ''' for the vendor. It returns 0 if neither chart has a row. Example: for vendor 5 and an item
    ''' with mfgID 3, a (5,3) row in mfg_discount wins over any trade_discount row for vendor 5. On
    ''' an exception the error is shown and the function returns the Decimal default, 0.
    ''' </summary>
    Private Function TagTradeDiscount(myVendorID As Integer, myitemID As Integer) As Decimal
        Try
            Dim TradeDiscPerCentage As Decimal = 0
            Dim myMfgID As Integer = 0
            myMfgID = oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " & myitemID.ToString)
            ' The count is checked before the value is read, so the percentage select runs only
            ' when a matching row exists.
            Dim mfgDiscCount As Object = oSQL.Run.GetValue("SELECT count(vendorid) FROM mfg_discount WHERE vendorid= " & myVendorID.ToString & " AND mfgID = " & myMfgID.ToString)
            If mfgDiscCount IsNot Nothing Then
                If mfgDiscCount > 0 Then
                    'Manufacturer based 
                    TradeDiscPerCentage = oSQL.Run.GetValue("SELECT TradeDiscPercent FROM mfg_discount WHERE vendorid= " & myVendorID.ToString & " AND mfgID = " & myMfgID.ToString)
                Else
                    'vendor based discount
                    Dim StCountx As Object = oSQL.Run.GetValue("SELECT count(vendorid) FROM trade_discount WHERE vendorid= " & myVendorID.ToString)
                    ' If the count comes back as Nothing, the percentage stays 0.
                    If StCountx IsNot Nothing Then
                        If StCountx > 0 Then
                            TradeDiscPerCentage = oSQL.Run.GetValue("SELECT TradeDiscPercent FROM trade_discount WHERE vendorid= " & myVendorID.ToString)
                        End If
                    End If
                End If
            End If
            Return TradeDiscPerCentage
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Parses the text with the current culture and writes it back with the invariant culture, so
    ''' the SQL literal always uses a dot. Example: "12,5" under a comma-decimal culture becomes
    ''' "12.5". Empty or non-numeric text throws, and the caller's inner Try reports it.
    ''' </summary>
    Private Function DiscountSqlValue(discText As String) As String
        Return Decimal.Parse(discText).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function
    ''' <summary>
    ''' Saves txtTDiscPer to the chart chosen by myTradeDisc: 1 writes nothing, 2 writes per vendor
    ''' and item, 3 per vendor and manufacturer, 4 per vendor only. Each branch keeps at most one
    ''' new row per key by updating when a count finds rows and inserting only when it finds none.
    ''' </summary>
    Private Sub InsertUpdateTradeDiscChart()
        Try
            Select Case myTradeDisc
                Case 1
                    'Nothing 
                Case 2
                    'Item Based
                    Dim StCountx As Object = oSQL.Run.GetValue("SELECT count(vendorid) FROM item_discount WHERE vendorid= " & myVendorID.ToString & " AND itemID = " & obs1.Current("hID").ToString)
                    ' A count of Nothing skips both the update and the insert, so nothing is
                    ' saved.
                    If StCountx IsNot Nothing Then
                        If StCountx > 0 Then
                            Dim Up As New sUpdateSQL
                            With Up
                                .TABLEc = "item_discount"
                                ' The update builds its value through GetExpr as numeric, while
                                ' the insert formats it through DiscountSqlValue.
                                .SETc = GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)
                                .WHEREc = "vendorid= " & _myVendorID.ToString & " AND ItemID = " & obs1.Current("hID").ToString
                            End With
                            ' A failed write is shown in two message boxes (message, then stack
                            ' trace) and is handled here, so it never reaches the outer ShowError.
                            Try
                                oSQL.Run.UpdateCommand(Up.GetSql)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally

                            End Try
                        Else
                            Try
                                oSQL.Run.InsertCommand("item_discount", "vendorid,itemID,TradeDiscPercent", _myVendorID.ToString & "," & obs1.Current("hID").ToString & "," & DiscountSqlValue(txtTDiscPer.Text.ToString))
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally

                            End Try
                        End If
                    End If

                Case 3
                    'Mfg based
                    Dim myMfgID As Integer = 0
                    ' The manufacturer comes from the item in obs1's current row, so the rate
                    ' written applies to every item of that manufacturer for this vendor.
                    myMfgID = oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " & obs1.Current("hID").ToString)
                    Dim StCountx As Object = oSQL.Run.GetValue("SELECT count(vendorid) FROM mfg_discount WHERE vendorid= " & _myVendorID.ToString & " AND mfgID = " & myMfgID.ToString)
                    If StCountx IsNot Nothing Then
                        If StCountx > 0 Then
                            Dim Up As New sUpdateSQL
                            With Up
                                .TABLEc = "mfg_discount"
                                .SETc = GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)
                                .WHEREc = "vendorid= " & _myVendorID.ToString & " AND mfgID = " & myMfgID.ToString
                            End With
                            Try
                                oSQL.Run.UpdateCommand(Up.GetSql)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally

                            End Try
                        Else
                            Try
                                oSQL.Run.InsertCommand("mfg_discount", "vendorid,mfgID,TradeDiscPercent", _myVendorID.ToString & "," & myMfgID.ToString & "," & DiscountSqlValue(txtTDiscPer.Text.ToString))
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally

                            End Try
                        End If
                    End If
                ' Vendor-wide mode uses the GetValueCount helper, which returns an Integer, so
                ' there is no Nothing check; a count of 0 leads to the insert.
                Case 4
                    'vendor based discount
                    Dim ItemCount As Integer = oSQL.Run.GetValueCount("trade_discount", "vendorid", _myVendorID)
                    If ItemCount > 0 Then
                        Dim Up As New sUpdateSQL
                        With Up
                            .TABLEc = "trade_discount"
                            .SETc = GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)
                            .WHEREc = "vendorid= " & _myVendorID.ToString
                        End With
                        Try
                            oSQL.Run.UpdateCommand(Up.GetSql)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                        Finally

                        End Try

                    Else
                        Try
                            ' Only the vendor and percentage columns are given; a vendor row
                            ' carries no item or manufacturer key.
                            oSQL.Run.InsertCommand("trade_discount", "vendorid,TradeDiscPercent", _myVendorID.ToString & "," & DiscountSqlValue(txtTDiscPer.Text.ToString))
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                        Finally

                        End Try
                    End If

            End Select
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Saves txtIDiscPer as idiscPercent, and only when myItemDisc is 2. It uses the same
    ''' item_discount rows keyed by vendor and ItemID as trade mode 2, so one row can hold both
    ''' percentages. An insert from here sets only idiscPercent, and an insert from the trade chart
    ''' sets only TradeDiscPercent.
    ''' </summary>
    Private Sub InsertUpdateItemDiscChart()
        Try
            Select Case myItemDisc
                Case 1
                    'Nothing 
                Case 2
                    'Item Based
                    Dim StCountx As Object = oSQL.Run.GetValue("SELECT count(vendorid) FROM item_discount WHERE vendorid= " & _myVendorID.ToString & " AND ItemID = " & obs1.Current("hID").ToString)
                    If StCountx IsNot Nothing Then
                        If StCountx > 0 Then
                            Dim Up As New sUpdateSQL
                            With Up
                                .TABLEc = "item_discount"
                                .SETc = GetExpr("idiscPercent", txtIDiscPer.Text.ToString, eDataType.Numeric)
                                .WHEREc = "vendorid= " & _myVendorID.ToString & " AND ItemID = " & obs1.Current("hID").ToString
                            End With
                            Try
                                oSQL.Run.UpdateCommand(Up.GetSql)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally

                            End Try
                        Else
                            Try
                                ' If the percentage text cannot be parsed, the throw happens
                                ' inside this Try, so it shows as a message box and no row is
                                ' inserted.
                                oSQL.Run.InsertCommand("item_discount", "vendorid,ItemID,idiscPercent", _myVendorID.ToString & "," & obs1.Current("hID").ToString & "," & DiscountSqlValue(txtIDiscPer.Text.ToString))
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally

                            End Try
                        End If
                    End If

            End Select
        Catch ex As Exception
            ShowError(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Responds only to the right mouse button, and only when obs has a current item with an ID
    ''' above 0. It previews the item ledger for a period picked in a dialog.
    ''' </summary>
    Private Sub btnItem_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles btnItem.MouseDown
        Try
            If e.Button = MouseButtons.Right Then
                If obs.Current("itemID") > 0 Then
                    Dim mD1 As Date
                    Dim mD2 As Date
                    Dim myOpnVal As Decimal
                    Dim myOpnQty As Decimal
                    ' After this call, mD1 and mD2 are read as the start and end of the chosen
                    ' period.
                    ZENVAREX.DialogTo.Periodx(mD1, mD2, ePeriodSpan.DefaultToDefault, eSpanRestrict.NoRestrict, True, True)
                    ' The opening value sums prodval over ledger entries dated strictly before the
                    ' period start.
                    Dim objOpVal As Object = oSQL.Run.GetValue("SELECT SUM(prodval) FROM ItemLedger WHERE itemID = " & obs.Current("itemID").ToString & " AND journal_dt < " & Dates.ToSaveSql(mD1))
                    ' SUM gives no usable result when no earlier entries exist; in that case these
                    ' checks leave the opening figure at 0. Example: an item first bought inside
                    ' the period opens with value 0 and quantity 0.
                    If objOpVal IsNot Nothing Then
                        If objOpVal.ToString.Length > 0 Then
                            myOpnVal = objOpVal
                        End If
                    End If
                    ' The opening quantity sums SignedSaleQty over the same earlier entries, so it
                    ' is a net balance.
                    Dim objOpQty As Object = oSQL.Run.GetValue("SELECT SUM(SignedSaleQty) FROM ItemLedger WHERE itemID = " & obs.Current("itemID").ToString & " AND journal_dt < " & Dates.ToSaveSql(mD1))
                    If objOpQty IsNot Nothing Then
                        If objOpQty.ToString.Length > 0 Then
                            myOpnQty = objOpQty
                        End If
                    End If
                    ' The report parameters are passed by position, in this order: start, end,
                    ' opening value, opening quantity.
                    Dim oParam As New ArrayList
                    oParam.Add(mD1)
                    oParam.Add(mD2)
                    oParam.Add(myOpnVal)
                    oParam.Add(myOpnQty)
                    Dim oCrystalAttribs As New sCrystalAttribs
                    oCrystalAttribs.SetDefault()
                    oCrystalAttribs.WinTitle = "ITEMS LEDGER"
                    oCrystalAttribs.DisplayGroupTree = False
                    oCrystalAttribs.ShowGroupTreeButton = False
                    ' The selection formula covers journal dates from mD1 to mD2, both included.
                    ' The opening figures cover only dates before mD1, so no entry is counted
                    ' twice.
                    Reports.Preview("ReportItemsLedger.rpt",
                          oCrystalAttribs,
                           "{ItemLedger.itemID} = " & obs.Current("itemID").ToString & " AND {ItemLedger.journal_dt} >= DateTime(" & Dates.ToSaveSql(mD1) & ") AND {ItemLedger.journal_dt} <= DateTime(" & Dates.ToSaveSql(mD2) & ")",
                           oParam,
                           Nothing)
                    ' Focus is returned to the purchase form after the preview opens.
                    Focus()
                End If
            End If
        Catch ex As Exception
            ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs only when "add same" is ticked. It refreshes the navigator and then cancels the add
    ''' with a message if obs has no rows. Otherwise it copies the current row's ItemID and hID into
    ''' lnItemID and tmpHID before the add goes ahead.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeAdd
        Try
            If chkAddSame.Checked Then
                RecNavigator1.DeRefresh()
                If obs.Count = 0 Then
                    MessageBox.Show("No record")
                    ' Setting Cancel stops the add; the early exit skips reading Current from an
                    ' empty list.
                    e.Cancel = True
                    Exit Sub
                End If
                lnItemID = obs.Current("ItemID")
                tmpHID = obs.Current("hID")
            End If
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
