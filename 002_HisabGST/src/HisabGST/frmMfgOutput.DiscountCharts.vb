' Part of the manufacturing output form that keeps per-vendor discount charts and handles a few
' form events. TagTradeDiscount reads a trade discount percent. It checks the chart for the item's
' manufacturer first and falls back to the vendor-wide chart. InsertUpdateTradeDiscChart and
' InsertUpdateItemDiscChart write the percent typed in txtTDiscPer or txtIDiscPer to the chart
' chosen by myTradeDisc or myItemDisc. Each counts matching rows first to decide between an update
' and an insert. The remaining handlers preview an item ledger with opening balances, capture the
' current record before an add that copies it, and derive a bill rate from remaining expense and
' quantity.
Imports System.ComponentModel
Imports HisabSys
Imports HisabSAP.Reports
Imports HisabSys.DataMaster
Imports HisabSys.ZENVAREX

Namespace HisabGST
    Partial Public Class frmMfgOutput
        Inherits oFormBase

        ''' <summary>
        ''' Returns the vendor's trade discount percent for the item, or 0 when no chart row
        ''' applies. The item's mfgID is read from Items, and a mfg_discount row for that vendor and
        ''' manufacturer takes priority. Only when none exists is the vendor-wide trade_discount row
        ''' used. item_discount is not consulted here. On an exception the error is shown and the
        ''' function falls off its end, which in Visual Basic returns the default Decimal, 0.
        ''' </summary>
        Private Function TagTradeDiscount(ByVal myVendorID As Integer, myitemID As Integer) As Decimal
            Try
                Dim newDisc As Decimal = 0D
                Dim lnMfgID As Integer = 0
                lnMfgID = oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " & myitemID.ToString, eConnString.BussinessOrData)
                Dim myCount As Object = oSQL.Run.GetValue("SELECT count(vendorid) FROM mfg_discount WHERE vendorid= " & myVendorID.ToString & " AND mfgID = " & lnMfgID.ToString, eConnString.BussinessOrData)
                ' A count that comes back as Nothing skips both lookups, so the result stays 0.
                If myCount IsNot Nothing Then
                    If myCount > 0 Then
                        newDisc = oSQL.Run.GetValue("SELECT TradeDiscPercent FROM mfg_discount WHERE vendorid= " & myVendorID.ToString & " AND mfgID = " & lnMfgID.ToString, eConnString.BussinessOrData)
                    Else
                        Dim myCountParty As Object = oSQL.Run.GetValue("SELECT count(vendorid) FROM trade_discount WHERE vendorid= " & myVendorID.ToString, eConnString.BussinessOrData)
                        If myCountParty IsNot Nothing Then
                            If myCountParty > 0 Then
                                newDisc = oSQL.Run.GetValue("SELECT TradeDiscPercent FROM trade_discount WHERE vendorid= " & myVendorID.ToString, eConnString.BussinessOrData)
                            End If
                        End If
                    End If
                End If

                Return newDisc
            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        End Function

        ''' <summary>
        ''' Saves txtTDiscPer to the chart selected by myTradeDisc. Value 1 writes nothing, 2 keys
        ''' on vendor and current item in item_discount, 3 keys on vendor and the item's
        ''' manufacturer in mfg_discount, and 4 keys on vendor alone in trade_discount. Each branch
        ''' updates the matching rows when the count finds any and otherwise inserts one row, so
        ''' repeated saves do not add rows for a key that already has one. Any other value of
        ''' myTradeDisc does nothing.
        ''' </summary>
        Private Sub InsertUpdateTradeDiscChart()
            Try
                Select Case myTradeDisc
                    Case 1

                    Case 2
                        'update or insert 

                        Dim myCount As Object = oSQL.Run.GetValue("SELECT count(vendorid) FROM item_discount WHERE vendorid= " & myVendorID.ToString & " AND itemID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                        ' When the count is Nothing neither the update nor the insert runs, so the
                        ' chart is left unchanged.
                        If myCount IsNot Nothing Then
                            If myCount > 0 Then
                                Dim oSu As New sUpdateSQL
                                With oSu
                                    .TABLEc = "item_discount"
                                    ' The update passes the raw text through oLib.GetExpr as a
                                    ' numeric expression, while the insert converts the control's
                                    ' Value; both read the same control.
                                    .SETc = oLib.GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)
                                    .WHEREc = "vendorid= " & _myVendorID.ToString & " AND ItemID = " & obs1.Current("hID").ToString

                                End With
                                ' A failure here is reported in two message boxes, message then
                                ' stack trace, and then swallowed. The outer handler never sees it
                                ' and the caller gets no sign that the save failed.
                                Try
                                    oSQL.Run.UpdateCommand(oSu.GetSql())
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                    MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                                Finally
                                End Try


                            Else
                                Dim TABLE As String = "item_discount"
                                Dim COLS As String = "vendorid,itemID,TradeDiscPercent"
                                ' VALS is one comma-separated list, so the percent is formatted
                                ' with the invariant culture. 2.5 stays "2.5", whereas a culture
                                ' with a decimal comma would give "2,5" and turn three values into
                                ' four for three columns.
                                Dim VALS As String = _myVendorID.ToString & "," & obs1.Current("hID").ToString & "," & Convert.ToDecimal(txtTDiscPer.Value).ToString(Globalization.CultureInfo.InvariantCulture)
                                Try
                                    oSQL.Run.InsertCommand(TABLE, COLS, VALS, eConnString.BussinessOrData)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                    MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                                Finally
                                End Try


                            End If
                        End If


                    Case 3
                        'update or insert 
                        Dim lnMfgID As Integer = 0
                        ' The manufacturer comes from the current item, so the chart row covers
                        ' every item of that manufacturer for this vendor; this is the row
                        ' TagTradeDiscount checks first.
                        lnMfgID = oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                        Dim myCount As Object = oSQL.Run.GetValue("SELECT count(vendorid) FROM mfg_discount WHERE vendorid= " & _myVendorID.ToString & " AND mfgID = " & lnMfgID.ToString, eConnString.BussinessOrData)
                        If myCount IsNot Nothing Then
                            If myCount > 0 Then
                                Dim oSu As New sUpdateSQL
                                With oSu
                                    .TABLEc = "mfg_discount"
                                    .SETc = oLib.GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)
                                    .WHEREc = "vendorid= " & _myVendorID.ToString & " AND mfgID = " & lnMfgID.ToString

                                End With
                                Try
                                    oSQL.Run.UpdateCommand(oSu.GetSql())
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                    MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                                Finally
                                End Try

                            Else
                                ' The inserted row uses the same vendor and manufacturer pair the
                                ' count checked, so the next save for any item of that
                                ' manufacturer updates this row instead of adding another.
                                Dim TABLE As String = "mfg_discount"
                                Dim COLS As String = "vendorid,mfgID,TradeDiscPercent"
                                Dim VALS As String = _myVendorID.ToString & "," & lnMfgID.ToString & "," & Convert.ToDecimal(txtTDiscPer.Value).ToString(Globalization.CultureInfo.InvariantCulture)
                                Try
                                    oSQL.Run.InsertCommand(TABLE, COLS, VALS, eConnString.BussinessOrData)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                    MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                                Finally
                                End Try


                            End If
                        End If

                    Case 4
                        'update or insert 

                        Dim myCount As Integer = oSQL.Run.GetValueCount("trade_discount", "vendorid", _myVendorID)

                        If myCount > 0 Then
                            Dim oSu As New sUpdateSQL
                            With oSu
                                .TABLEc = "trade_discount"
                                .SETc = oLib.GetExpr("TradeDiscPercent", txtTDiscPer.Text.ToString, eDataType.Numeric)
                                .WHEREc = "vendorid= " & _myVendorID.ToString

                            End With
                            Try
                                oSQL.Run.UpdateCommand(oSu.GetSql())
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally
                            End Try

                        Else
                            Dim TABLE As String = "trade_discount"
                            Dim COLS As String = "vendorid,TradeDiscPercent"
                            ' Invariant formatting keeps the decimal point from being read as a
                            ' separator between the two values.
                            Dim VALS As String = _myVendorID.ToString & "," & Convert.ToDecimal(txtTDiscPer.Value).ToString(Globalization.CultureInfo.InvariantCulture)
                            Try
                                oSQL.Run.InsertCommand(TABLE, COLS, VALS, eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally
                            End Try


                        End If

                End Select
            Catch ex As Exception
                ' Errors outside the inner Try blocks, such as a failed count or manufacturer
                ' query, end the save here without writing anything further.
                HisabError.clsCommon.ShowError(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Saves txtIDiscPer as idiscPercent in item_discount when myItemDisc is 2; 1 and any other
        ''' value write nothing. It uses the same table and vendor/item key columns as case 2 of the
        ''' trade chart but a different percent column. An existing row therefore has only
        ''' idiscPercent changed, while a new row is inserted with just vendor, item and
        ''' idiscPercent.
        ''' </summary>
        Private Sub InsertUpdateItemDiscChart()
            Try
                Select Case myItemDisc
                    Case 1

                    Case 2
                        'update or insert 

                        Dim myCount As Object = oSQL.Run.GetValue("SELECT count(vendorid) FROM item_discount WHERE vendorid= " & _myVendorID.ToString & " AND ItemID = " & obs1.Current("hID").ToString, eConnString.BussinessOrData)
                        If myCount IsNot Nothing Then
                            If myCount > 0 Then
                                Dim oSu As New sUpdateSQL
                                With oSu
                                    .TABLEc = "item_discount"
                                    .SETc = oLib.GetExpr("idiscPercent", txtIDiscPer.Text.ToString, eDataType.Numeric)
                                    .WHEREc = "vendorid= " & _myVendorID.ToString & " AND ItemID = " & obs1.Current("hID").ToString

                                End With
                                Try
                                    oSQL.Run.UpdateCommand(oSu.GetSql())
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                    MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                                Finally
                                End Try
                            Else
                                Dim TABLE As String = "item_discount"
                                Dim COLS As String = "vendorid,ItemID,idiscPercent"
                                ' Invariant formatting keeps a locale decimal comma from splitting
                                ' the percent into two values in VALS.
                                Dim VALS As String = _myVendorID.ToString & "," & obs1.Current("hID").ToString & "," & Convert.ToDecimal(txtIDiscPer.Value).ToString(Globalization.CultureInfo.InvariantCulture)
                                Try
                                    oSQL.Run.InsertCommand(TABLE, COLS, VALS, eConnString.BussinessOrData)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                    MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                                Finally
                                End Try

                            End If
                        End If

                End Select
            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        End Sub
        ''' <summary>
        ''' Right-clicking the item button previews the item ledger report for the selected item
        ''' over a chosen period. Left clicks, and a current itemID of 0 or less, do nothing.
        ''' </summary>
        Private Sub btnItem_MouseDown(sender As Object, e As MouseEventArgs) Handles btnItem.MouseDown
            Try
                If e.Button = MouseButtons.Right Then
                    If obs.Current("itemID") > 0 Then
                        Dim myStartdate As Date
                        Dim myEndDate As Date
                        Dim GTPQty As Decimal
                        Dim myClosingQty As Decimal
                        ' Periodx is handed both date variables, and every query and filter below
                        ' uses them afterwards as the period bounds.
                        DialogTo.Periodx(myStartdate, myEndDate, ePeriodSpan.DefaultToDefault)
                        'calculating gtp quantity
                        Dim myClosingGtp = oSQL.Run.GetValue("SELECT SUM(prodval) FROM ItemLedger WHERE itemID = " & obs.Current("itemID").ToString & " AND journal_dt < " & oLib.Dates.ToSaveSql(myStartdate))
                        ' SUM over no rows gives NULL; a Nothing or empty result leaves GTPQty at
                        ' 0, so an item with no earlier entries opens at zero.
                        If myClosingGtp IsNot Nothing Then
                            If myClosingGtp.ToString.Length > 0 Then
                                GTPQty = myClosingGtp
                            End If
                        End If
                        'calculting closing qty
                        Dim myClosingQtyTill = oSQL.Run.GetValue("SELECT SUM(SignedSaleQty) FROM ItemLedger WHERE itemID = " & obs.Current("itemID").ToString & " AND journal_dt < " & oLib.Dates.ToSaveSql(myStartdate))
                        ' Same guard as above: with no earlier entries the opening closing
                        ' quantity stays 0.
                        If myClosingQtyTill IsNot Nothing Then
                            If myClosingQtyTill.ToString.Length > 0 Then
                                myClosingQty = myClosingQtyTill
                            End If
                        End If
                        'end closing qty

                        Dim args As New ArrayList
                        ' Preview receives these by position: start date, end date, opening
                        ' prodval sum, then opening SignedSaleQty sum.
                        args.Add(myStartdate)
                        args.Add(myEndDate)
                        args.Add(GTPQty)
                        args.Add(myClosingQty)
                        Dim attribs = New sCrystalAttribs
                        attribs.SetDefault()
                        attribs.WinTitle = "ITEMS LEDGER"
                        attribs.DisplayGroupTree = False
                        attribs.ShowGroupTreeButton = False
                        ' The selection formula limits the report to this item and is inclusive at
                        ' both ends of the period.
                        Preview("ReportItemsLedger.rpt", attribs, "{ItemLedger.itemID} = " & obs.Current("itemID").ToString & " AND {ItemLedger.journal_dt} >= DateTime(" & oLib.Dates.ToSaveSql(myStartdate) & ") AND " & "{ItemLedger.journal_dt} <= DateTime(" & oLib.Dates.ToSaveSql(myEndDate) & ")", args)
                        Me.Focus()
                    End If
                End If
            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        End Sub

        ''' <summary>
        ''' When chkAddSame is checked, the add copies the current record, so the navigator is
        ''' refreshed first and the add is cancelled if no record remains. Otherwise the current
        ''' ItemID and hID are kept in lnItemID and tmpHID before the add proceeds. With the box
        ''' unchecked this handler changes nothing.
        ''' </summary>
        Private Sub oAEM1_BeforeAdd(ByVal sender As Object, ByVal e As CancelEventArgs) Handles oAEM1.BeforeAdd
            Try
                If chkAddSame.Checked Then
                    RecNavigator1.DeRefresh()
                    If obs.Count = 0 Then
                        MessageBox.Show("No record")
                        e.Cancel = True
                        Exit Sub
                    End If

                    lnItemID = obs.Current("ItemID")
                    tmpHID = obs.Current("hID")
                End If
            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        End Sub
        Private Sub txtQty_Validating(sender As Object, e As CancelEventArgs) Handles txtQty.Validating
            ' Spreads the remaining expense over the entered quantity as the bill rate; for
            ' example, 1200 over a quantity of 40 gives 30, and a negative quantity gives a
            ' negative rate. The nonzero test prevents division by zero, and nothing changes when
            ' no expense remains. Validation is never cancelled here.
            If RemainingTotalExpense > 0D AndAlso txtQty.Value <> 0D Then

                ' The Decimal quotient is assigned to Text, so it is converted implicitly to its
                ' string form.
                txtBillRate.Text = RemainingTotalExpense / txtQty.Value

            End If
        End Sub

    End Class
End Namespace
