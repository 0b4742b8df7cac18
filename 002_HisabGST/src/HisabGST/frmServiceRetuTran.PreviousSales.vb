' Fills the service return form from an earlier sale of the item being returned. showPopUp looks
' for a matching sale row in CurrentItemTran, first in the current database and then in up to
' three previous-year connections, lets lookup lists pick one row, binds it to obsItemTran, and
' copies its fields into the editors. ShowDgvPreviousSales fills a grid with recent sales, and
' FillDiscounts takes return discount percentages from item, manufacturer or customer-wide tables
' in that order. showPopUp and dtExpDt_Validated judge expiry against the same cutoff: the return
' journal's date plus oOPTION1.ExpiryWarningDays. Every query reads the form's shared state:
' tmpItemID, _myCustomerID, _myJournalID, txtBatch and txtMrpAll, so these must be set before any
' method here runs.
Imports HisabSys
Imports HisabSys.DataMaster
Namespace HisabGST
Partial Public Class frmServiceRetuTran
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Returns True when the search leaves at least one row in obsItemTran and False otherwise.
    ''' Each search level runs only if the level before it found no sale, so the current year always
    ''' takes precedence over older years.
    ''' </summary>
    Private Function showPopUp()
        Try
            Dim _rtn As Boolean = False
            Dim _cnt As Integer = 0
            Dim _itmTRecPYID As Integer = 0
            Dim _itmTRecPYID3 As Integer = 0
            ' Clearing the source first means a row from an earlier lookup cannot be copied into
            ' the editors when no level assigns a new source, for example when the first
            ' previous-year connection is blank or a company code is not three characters long.
            obsItemTran.DataSource = Nothing
            _cnt = CInt(oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0 AND (batch =" & oLIB.Strings.ToSave(txtBatch.Text) & " OR mrpall = " & MrpAllValueSql() & ")"))
            ' With a batch or an MRP entered, only this customer's sales of the item that match
            ' either one are counted, since the filter uses OR; with neither entered, every sale
            ' of the item to this customer counts.
            If txtBatch.Text.Trim <> "" Or txtMrpAll.Value > 0 Then
                _cnt = CInt(oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0 AND (batch =" & oLIB.Strings.ToSave(txtBatch.Text) & " OR mrpall = " & MrpAllValueSql() & ")"))
            Else
                _cnt = CInt(oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0"))
            End If

            Dim _itmTRecID1 As Integer = 0
            ' The lookup is chosen by MRP alone. For example, batch "A1" with MRP 0 and two
            ' matching rows uses the NoMRP lookup and ignores the batch. A negative MRP matches
            ' neither test and goes straight to the previous-year search.
            If _cnt > 0 And txtMrpAll.Value > 0 Then
                _itmTRecID1 = oLookList1.lookList_CurrentSales_byBatch(_myCustomerID, tmpItemID, txtBatch.Text, txtMrpAll.Value, 100)
                ' The lookup returns an hID, and the row is read again by that hID, so obsItemTran
                ' holds exactly that one full row from the current database.
                obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE hID =" & _itmTRecID1.ToString)
            ElseIf _cnt > 0 And txtMrpAll.Value = 0 Then
                _itmTRecID1 = oLookList1.lookList_CurrentSales_NoMRP(_myCustomerID, tmpItemID, 100)
                obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE hID =" & _itmTRecID1.ToString)
            Else
                ' Previous years are searched only when a connection for them is configured; a
                ' blank setting leaves obsItemTran with no source and the function returns False.
                If Len(oOPTION1.ConnPreviousYear.Trim) > 0 Then
                    If txtBatch.Text <> "" Or txtMrpAll.Value > 0 Then
                        ' At this point _itmTRecPYID holds a count, not an ID. With a batch or MRP
                        ' it counts matching sales to any customer, while _cnt counts only this
                        ' customer's. With neither entered, both queries are the same customer
                        ' query, so both counts are equal and the any-customer branch below can
                        ' never be reached.
                        _itmTRecPYID = CInt(oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND dr_side = 0 AND (batch =" & oLIB.Strings.ToSave(txtBatch.Text) & " OR mrpall = " & MrpAllValueSql() & ")", oOPTION1.ConnPreviousYear))
                        _cnt = CInt(oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0 AND (batch =" & oLIB.Strings.ToSave(txtBatch.Text) & " OR mrpall = " & MrpAllValueSql() & ")", oOPTION1.ConnPreviousYear))

                    Else
                        _itmTRecPYID = CInt(oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0", oOPTION1.ConnPreviousYear))
                        _cnt = CInt(oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0", oOPTION1.ConnPreviousYear))
                    End If
                    Dim _ComName As String = ""
                    ' The company code comes from the default connection and is passed to the
                    ' lookups. A code that is not exactly three characters after trimming ends the
                    ' whole search here, and no older year is tried.
                    _ComName = oSQL.Run.GetValue("SELECT co_code1 FROM PreviousCompany").ToString
                    If Len(_ComName.Trim) = 3 Then
                        ' This customer's own sale is preferred. Otherwise a sale to any customer
                        ' with the same batch or MRP is used. For example, if the customer bought
                        ' nothing last year but another party bought batch "A1", then _cnt is 0
                        ' and _itmTRecPYID is 1, so the any-customer lookup runs.
                        If _cnt > 0 Then
                            _itmTRecPYID = oLookList1.lookList_PreviousSales(_myCustomerID, tmpItemID, _ComName)

                            ' The row is read through the previous-year connection because the hID
                            ' the lookup returns belongs to that database.
                            obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE hID =" & _itmTRecPYID.ToString, oOPTION1.ConnPreviousYear)
                        Else
                            If _itmTRecPYID > 0 Then
                                Dim _mrpAllcnt As Integer = 0
                                _mrpAllcnt = CInt(oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0 AND (batch =" & oLIB.Strings.ToSave(txtBatch.Text) & " OR mrpall = " & MrpAllValueSql() & ")", oOPTION1.ConnPreviousYear))
                                ' This lookup gets the batch, MRP and company code but no customer
                                ' ID. Its returned hID replaces the count held in _itmTRecPYID.
                                _itmTRecPYID = oLookList1.lookList_PreviousSales_anyCustomer(tmpItemID, txtBatch.Text, txtMrpAll.Value, _ComName, 100)

                                obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE hID =" & _itmTRecPYID.ToString, oOPTION1.ConnPreviousYear)
                            Else
                                ' The second previous year is tried only when neither this
                                ' customer nor any other customer matched in the first one. It
                                ' repeats the same steps against ConnPreviousYear2 and co_code2.
                                If Len(oOPTION1.ConnPreviousYear2.Trim) > 0 Then
                                    If txtBatch.Text <> "" Or txtMrpAll.Value > 0 Then
                                        _itmTRecPYID = CInt(oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND dr_side = 0 AND (batch =" & oLIB.Strings.ToSave(txtBatch.Text) & " OR mrpall = " & MrpAllValueSql() & ")", oOPTION1.ConnPreviousYear2))
                                        _cnt = CInt(oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0 AND (batch =" & oLIB.Strings.ToSave(txtBatch.Text) & " OR mrpall = " & MrpAllValueSql() & ")", oOPTION1.ConnPreviousYear2))
                                    Else
                                        _itmTRecPYID = CInt(oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0", oOPTION1.ConnPreviousYear2))
                                        _cnt = CInt(oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0", oOPTION1.ConnPreviousYear2))
                                    End If
                                    _ComName = oSQL.Run.GetValue("SELECT co_code2 FROM PreviousCompany").ToString
                                    If Len(_ComName.Trim) = 3 Then
                                        If _cnt > 0 Then
                                            _itmTRecPYID = oLookList1.lookList_PreviousSales(_myCustomerID, tmpItemID, _ComName)

                                            obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE hID =" & _itmTRecPYID.ToString, oOPTION1.ConnPreviousYear2)
                                        Else
                                            If _itmTRecPYID > 0 Then
                                                Dim _mrpAllCnt As Integer = 0
                                                _mrpAllCnt = CInt(oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0 AND (batch =" & oLIB.Strings.ToSave(txtBatch.Text) & " OR mrpall = " & MrpAllValueSql() & ")", oOPTION1.ConnPreviousYear2))
                                                _itmTRecPYID = oLookList1.lookList_PreviousSales_anyCustomer(tmpItemID, txtBatch.Text, txtMrpAll.Value, _ComName, 100)

                                                obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE hID =" & _itmTRecPYID.ToString, oOPTION1.ConnPreviousYear2)
                                            Else
                                                ' The third previous year keeps its any-customer
                                                ' count in _itmTRecPYID3. The lookups below still
                                                ' store the chosen hID in _itmTRecPYID.
                                                If Len(oOPTION1.ConnPreviousYear3.Trim) > 0 Then
                                                    If txtBatch.Text <> "" Or txtMrpAll.Value > 0 Then
                                                        _itmTRecPYID3 = CInt(oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND dr_side = 0 AND (batch =" & oLIB.Strings.ToSave(txtBatch.Text) & " OR mrpall = " & MrpAllValueSql() & ")", oOPTION1.ConnPreviousYear3))
                                                        _cnt = CInt(oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0 AND (batch =" & oLIB.Strings.ToSave(txtBatch.Text) & " OR mrpall = " & MrpAllValueSql() & ")", oOPTION1.ConnPreviousYear3))
                                                    Else
                                                        _itmTRecPYID3 = CInt(oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0", oOPTION1.ConnPreviousYear3))
                                                        _cnt = CInt(oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0", oOPTION1.ConnPreviousYear3))
                                                    End If
                                                    _ComName = oSQL.Run.GetValue("SELECT co_code3 FROM PreviousCompany").ToString
                                                    If Len(_ComName.Trim) = 3 Then
                                                        If _cnt > 0 Then
                                                            _itmTRecPYID = oLookList1.lookList_PreviousSales(_myCustomerID, tmpItemID, _ComName)

                                                            obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE hID =" & _itmTRecPYID.ToString, oOPTION1.ConnPreviousYear3)
                                                        Else
                                                            If _itmTRecPYID3 > 0 Then
                                                                Dim _mrpAllCnt As Integer = 0
                                                                _mrpAllCnt = CInt(oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0 AND (batch =" & oLIB.Strings.ToSave(txtBatch.Text) & " OR mrpall = " & MrpAllValueSql() & ")", oOPTION1.ConnPreviousYear3))
                                                                _itmTRecPYID = oLookList1.lookList_PreviousSales_anyCustomer(tmpItemID, txtBatch.Text, txtMrpAll.Value, _ComName, 100)
                                                                obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE hID =" & _itmTRecPYID.ToString, oOPTION1.ConnPreviousYear3)
                                                            Else
                                                                ' When all three years fail, a query that returns no
                                                                ' rows is bound, so obsItemTran ends with Count 0
                                                                ' and the function returns False.
                                                                obsItemTran.DataSource = oSQL.openQuery("SELECT * FROM CurrentItemTran WHERE 1=0", oOPTION1.ConnPreviousYear3)
                                                            End If

                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If

                            End If
                        End If
                    End If
                End If
            End If
            ' These fields are filled only when a row was found; otherwise the editors keep what
            ' the user typed.
            If obsItemTran.Count > 0 Then
                txtBatch.Text = obsItemTran.Current("batch")
                dtExpDt.Value = obsItemTran.Current("expdt")
                txtMrpAll.Text = obsItemTran.Current("mrpall")
                txtInvoiceNo.Text = obsItemTran.Current("voucher_id")
                dtJournalDt.Value = obsItemTran.Current("journal_dt")
                txtQty.Text = obsItemTran.Current("totSaleQty")
                If dtJournalDt.IsEmpty = False Then
                    ' A sale dated before the literal cutoff selects index 1 of cboPreGST. A sale
                    ' on the cutoff day or later selects index 0. If the journal date is empty,
                    ' the combo is left unchanged.
                    If dtJournalDt.Value < "2017-07-01" Then
                        Me.cboPreGST.SelectedIndex = 1
                    Else
                        Me.cboPreGST.SelectedIndex = 0
                    End If
                End If


                ' An empty expiry date is always tagged as Expiry. Otherwise, with warning days of
                ' 30, an expiry 20 days after the return journal's date is tagged Expiry, and one
                ' exactly 30 days after it is tagged Valid, because the test is strictly
                ' less-than.
                If dtExpDt.IsEmpty Then
                    TagValue("Expiry")
                Else
                    Dim _outDT As Date
                    ' _myJournalID is the return voucher's own journal, so it is read from the
                    ' default connection even when the sale row came from a previous year.
                    _outDT = oSQL.Run.GetValue("SELECT journal_dt FROM journal WHERE hID = " & _myJournalID)
                    _outDT = DateAdd(DateInterval.Day, oOPTION1.ExpiryWarningDays, _outDT)

                    ''denied
                    If dtExpDt.Value < _outDT Then
                        TagValue("Expiry")
                    Else
                        TagValue("Valid")
                    End If


                End If


            End If

            If obsItemTran.Count > 0 Then
                _rtn = True
            Else
                _rtn = False
            End If
            Return _rtn
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
            ' After the error is shown, Nothing is returned instead of a Boolean.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The invariant culture keeps the decimal point as a period in the SQL text. For example, 12.5
    ''' stays "12.5" even when the current culture writes "12,5", which would break the query.
    ''' </summary>
    Private Function MrpAllValueSql() As String
        Return Convert.ToString(txtMrpAll.Value, System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The tmpItemID parameter hides the form member of the same name inside this method. If the
    ''' current year has no match and no previous-year connection is set, the grid keeps whatever it
    ''' showed before.
    ''' </summary>
    Private Sub ShowDgvPreviousSales(tmpItemID As String)
        Try
            Dim _cnt As Integer = 0
            Dim _PRcnt As Integer = 0
            ' The count uses the batch-or-MRP filter only to decide which source to use. The grid
            ' queries below drop that filter and list all of this customer's sales of the item.
            _cnt = CInt(oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0 AND (batch =" & oLIB.Strings.ToSave(txtBatch.Text) & " OR mrpall = " & MrpAllValueSql() & ")"))
            If _cnt > 0 Then
                ' Shows at most five sales, newest journal date first.
                dgvPreviousSales.DataSource = oSQL.openQuery("SELECT TOP(5) journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,EDamt,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE dr_side=0 AND CrAccID = " & _myCustomerID.ToString & " AND ItemID = " & tmpItemID.ToString & " ORDER BY journal_dt DESC ")
            Else
                If Len(oOPTION1.ConnPreviousYear.Trim) > 0 Then
                    _PRcnt = CInt(oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND CrAccID = " & _myCustomerID.ToString & " AND dr_side = 0 AND (batch =" & oLIB.Strings.ToSave(txtBatch.Text) & " OR mrpall = " & MrpAllValueSql() & ")", oOPTION1.ConnPreviousYear))
                    If _PRcnt > 0 Then
                        dgvPreviousSales.DataSource = oSQL.openQuery("SELECT TOP(5) journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,EDamt,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE dr_side=0 AND CrAccID = " & _myCustomerID.ToString & " AND ItemID = " & tmpItemID.ToString & " ORDER BY journal_dt DESC ", oOPTION1.ConnPreviousYear)
                    Else
                        ' If this customer has no matching previous-year sale, this count is
                        ' taken, but the grid is filled regardless of its value.
                        _PRcnt = CInt(oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString & " AND dr_side = 0 AND (batch =" & oLIB.Strings.ToSave(txtBatch.Text) & " OR mrpall = " & MrpAllValueSql() & ")", oOPTION1.ConnPreviousYear))
                        ' This fallback lists every customer's previous-year sales of the item,
                        ' with no TOP limit. The Party column shows which customer each row
                        ' belongs to.
                        dgvPreviousSales.DataSource = oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,EDamt,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE dr_side=0 AND ItemID = " & tmpItemID.ToString & " ORDER BY journal_dt DESC ", oOPTION1.ConnPreviousYear)
                    End If

                End If
            End If
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the return discount percentages for this customer and item on the BussinessOrData
    ''' connection. Each value is counted first and read only when a non-null row exists, so a field
    ''' is never overwritten with a null and keeps its text when nothing matches.
    ''' </summary>
    Private Sub FillDiscounts()
        Try
            Dim _rtn As Integer = 0
            ' The item discount comes only from item_discount and is set independently of the
            ' trade discount chain below.
            _rtn = CInt(oSQL.Run.GetValue("SELECT COUNT(customerid) FROM item_discount WHERE customerid = " & _myCustomerID.ToString & " AND ItemID = " & tmpItemID.ToString & " AND ReturnIdiscPercent is not null", eConnString.BussinessOrData))
            If _rtn > 0 Then
                txtIDiscPer.Text = CStr(oSQL.Run.GetValue("SELECT ReturnIdiscPercent FROM item_discount WHERE customerid = " & _myCustomerID.ToString & " AND ItemID = " & tmpItemID.ToString & " AND ReturnIdiscPercent is not null", eConnString.BussinessOrData))
            End If
            ' The trade discount uses the first source that has a value: the item-specific row,
            ' then the manufacturer row for myMfgID, then the customer-wide trade_discount row.
            ' For example, with no item row but a manufacturer row holding 5, the field shows 5
            ' and trade_discount is never queried.
            _rtn = CInt(oSQL.Run.GetValue("SELECT COUNT(customerid) FROM item_discount WHERE customerid = " & _myCustomerID.ToString & " AND ItemID = " & tmpItemID.ToString & " AND ReturnTradeDiscPercent is not null", eConnString.BussinessOrData))
            If _rtn > 0 Then
                txtTDiscPer.Text = CStr(oSQL.Run.GetValue("SELECT ReturnTradeDiscPercent FROM item_discount WHERE customerid = " & _myCustomerID.ToString & " AND ItemID = " & tmpItemID.ToString & " AND ReturnTradeDiscPercent is not null", eConnString.BussinessOrData))
            Else
                _rtn = CInt(oSQL.Run.GetValue("SELECT COUNT(customerid) FROM mfg_discount WHERE customerid = " & _myCustomerID.ToString & " AND mfgID = " & myMfgID.ToString & " AND ReturnDiscPercent is not null", eConnString.BussinessOrData))
                If _rtn > 0 Then
                    txtTDiscPer.Text = CStr(oSQL.Run.GetValue("SELECT ReturnDiscPercent FROM mfg_discount WHERE customerid = " & _myCustomerID.ToString & " AND mfgID = " & myMfgID.ToString & " AND ReturnDiscPercent is not null", eConnString.BussinessOrData))
                Else
                    _rtn = CInt(oSQL.Run.GetValue("SELECT COUNT(customerid) FROM trade_discount WHERE customerid = " & _myCustomerID.ToString & " AND ReturnDiscPercent is not null", eConnString.BussinessOrData))
                    If _rtn > 0 Then
                        txtTDiscPer.Text = CStr(oSQL.Run.GetValue("SELECT ReturnDiscPercent FROM trade_discount WHERE customerid = " & _myCustomerID.ToString & " AND ReturnDiscPercent is not null", eConnString.BussinessOrData))
                    End If
                End If
            End If
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the selected remark text to the ItemTran row whose hID is current in obs, so obs must
    ''' be positioned on a saved row. Nothing is written when no remark is selected.
    ''' </summary>
    Private Sub UpdateRemarks()
        Try
            If Me.cboRemarks.SelectedIndex > -1 Then
                Dim _uSQL As New sUpdateSQL
                _uSQL.TABLEc = "ItemTran"
                _uSQL.SETc = oLIB.GetExpr("remarks", Me.cboRemarks.SelectedItem.ToString)
                _uSQL.WHEREc = "hID=" & obs.Current("hID").ToString
                oSQL.Run.UpdateCommand(_uSQL.GetSql)
            End If

        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets cboRemarks to index 1 when the expiry is empty or falls before the cutoff, and to index
    ''' 2 otherwise, using the same cutoff as showPopUp. Focus then moves to the quantity box.
    ''' </summary>
    Private Sub dtExpDt_Validated(sender As Object, e As EventArgs) Handles dtExpDt.Validated
        Try
            If dtExpDt.IsEmpty Then
                cboRemarks.SelectedIndex = 1
            Else
                ' Kept as Object, so DateAdd and the comparison below convert the value
                ' late-bound.
                Dim _outDT As Object = oSQL.Run.GetValue("SELECT journal_dt FROM journal WHERE hID = " & _myJournalID.ToString)

                _outDT = DateAdd(DateInterval.Day, oOPTION1.ExpiryWarningDays, _outDT)

                If dtExpDt.Value < _outDT Then
                    cboRemarks.SelectedIndex = 1
                    If obsItemTran.Count > 0 Then
                        ' The tag is updated only in add mode, and only when a previous sale has
                        ' been loaded into obsItemTran.
                        If oAEM1.addmode Then
                            TagValue("Expiry")
                        End If

                    End If
                Else
                    cboRemarks.SelectedIndex = 2
                    If obsItemTran.Count > 0 Then
                        If oAEM1.addmode Then
                            TagValue("Valid")
                        End If

                    End If
                End If
            End If
            txtQty.Select()
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A zero quantity moves focus back to the box. e.Cancel is not set, so the validation itself
    ''' is not cancelled.
    ''' </summary>
    Private Sub txtQty_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtQty.Validating
        Try
            If txtQty.Value = 0 Then
                txtQty.Focus()
            End If
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
