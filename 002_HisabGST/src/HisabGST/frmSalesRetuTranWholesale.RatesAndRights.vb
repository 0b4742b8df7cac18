' Handles the rate, discount, rights and history side of wholesale sales-return item entry. When
' MRP is validated, either the selection popup or a grid of earlier sales of the item is shown.
' When the expiry date is validated, a remark is picked and, in add mode, TagValue copies rates,
' which for expiring stock then runs FillDiscounts. The methods share form state: tmpItemID,
' myMfgID, _myCustomerID, lnConversionRatio and the current rows of obs, obs1 and obsItemTran.
' BeforeEdit loads tmpItemID and myMfgID, and the discount and tax lookups rely on them;
' InitializeVariable resets them to 0.
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports HisabSys
Imports HisabSys.AEM
Imports HisabSys.DataMaster
Imports HisabSys.ZENVAREX
Imports HisabSys.ZENVAREX.Dialogs
Imports HisabSys.oLIB.Dates
Imports HisabSys.oLIB.Strings

Imports HisabGST
Imports HisabGST.HisabError
Imports System.Windows.Forms

Namespace HisabGST
Partial Public Class frmSalesRetuTranWholesale
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Formats MRP with the invariant culture so the SQL text always has a period as the decimal
    ''' separator; on a comma-decimal machine 12.5 would otherwise become "12,5" and break the
    ''' query.
    ''' </summary>
    Private Function MrpAllSqlValue() As String
        Return System.Convert.ToDecimal(txtMrpAll.Value).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Chooses the data source in three stages: the current year for this customer, then the
    ''' previous year for this customer, then the previous year for any customer. The grid is
    ''' replaced only when a stage's query runs.
    ''' </summary>
    Private Sub ShowDgvPreviousSales(ByVal tmpItemID As String)
        Try
            Dim totRows, totRows1 As Int32
            totRows = 0
            totRows1 = 0

            ' Counts current-year sales (dr_side = 0, credited to this customer) of the item whose
            ' batch or MRP matches the entry; the grid query below then shows the latest five
            ' sales of the item to the customer, without the batch/MRP filter.
            totRows = DataMaster.oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " + tmpItemID.ToString + " AND CrAccID = " + _myCustomerID.ToString + " AND dr_side = 0 AND (batch =" & ToSave(txtBatch.Text) & " OR mrpall = " + MrpAllSqlValue() + ")")
            If totRows > 0 Then
                dgvPreviousSales.DataSource = DataMaster.oSQL.openQuery("SELECT TOP(5) journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,EDamt,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE dr_side=0 AND CrAccID = " + _myCustomerID.ToString + " AND ItemID = " + tmpItemID.ToString + " ORDER BY journal_dt DESC ", eConnString.BussinessOrData)
            Else
                ' The previous-year lookup happens only when a previous-year connection string is
                ' configured; when it is blank, the grid keeps whatever it held before.
                If Len(oOPTION1.ConnPreviousYear.Trim) > 0 Then
                    totRows1 = DataMaster.oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " + tmpItemID.ToString + " AND CrAccID = " + _myCustomerID.ToString + " AND dr_side = 0 AND (batch =" & ToSave(txtBatch.Text) & " OR mrpall = " + MrpAllSqlValue() + ")", oOPTION1.ConnPreviousYear)
                    If totRows1 > 0 Then
                        dgvPreviousSales.DataSource = DataMaster.oSQL.openQuery("SELECT TOP(5) journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,EDamt,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE dr_side=0 AND CrAccID = " + _myCustomerID.ToString + " AND ItemID = " + tmpItemID.ToString + " ORDER BY journal_dt DESC ", oOPTION1.ConnPreviousYear, Nothing, -100)
                    Else
                        ' Last fallback: the customer filter is dropped, so the item's sales to
                        ' every customer in the previous year are shown, newest first, with no TOP
                        ' limit.
                        totRows1 = DataMaster.oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " + tmpItemID.ToString + " AND dr_side = 0 AND (batch =" & ToSave(txtBatch.Text) & " OR mrpall = " + MrpAllSqlValue() + ")", oOPTION1.ConnPreviousYear)
                        dgvPreviousSales.DataSource = DataMaster.oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,EDamt,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE dr_side=0 AND ItemID = " + tmpItemID.ToString + " ORDER BY journal_dt DESC ", oOPTION1.ConnPreviousYear)
                    End If
                End If
            End If

        Catch ex As Exception
            ' On any query error the message is shown, and the grid keeps its earlier contents.
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the return discount fields by priority. The item discount comes from item_discount for
    ''' the customer and item. The trade discount comes from item_discount first, then from
    ''' mfg_discount for the customer and manufacturer, then from the customer-wide trade_discount.
    ''' A field is left unchanged when no level has a non-null value.
    ''' </summary>
    Private Sub FillDiscounts()
        Try
            Dim totRows As Integer = 0

            '--------------------------------------------------------------------------------------------------------
            ' ACCOUNT ON ITEMS DISCOUNT

            totRows = DataMaster.oSQL.Run.GetValue("SELECT COUNT(customerid) FROM item_discount WHERE customerid = " + _myCustomerID.ToString + " AND ItemID = " + tmpItemID.ToString + " AND ReturnIdiscPercent is not null", eConnString.BussinessOrData)
            ' The count guard means the text box is overwritten only when a row with a non-null
            ' ReturnIdiscPercent exists.
            If totRows > 0 Then
                txtIDiscPer.Text = DataMaster.oSQL.Run.GetValue("SELECT ReturnIdiscPercent FROM item_discount WHERE customerid = " + _myCustomerID.ToString + " AND ItemID = " + tmpItemID.ToString + " AND ReturnIdiscPercent is not null", eConnString.BussinessOrData)
            End If

            '--------------------------------------------------------------------------------------------------------
            ' ACCOUNT ON ITEMS DISCOUNT

            totRows = DataMaster.oSQL.Run.GetValue("SELECT COUNT(customerid) FROM item_discount WHERE customerid = " + _myCustomerID.ToString + " AND ItemID = " + tmpItemID.ToString + " AND ReturnTradeDiscPercent is not null", eConnString.BussinessOrData)
            If totRows > 0 Then
                txtTDiscPer.Text = DataMaster.oSQL.Run.GetValue("SELECT ReturnTradeDiscPercent FROM item_discount WHERE customerid = " + _myCustomerID.ToString + " AND ItemID = " + tmpItemID.ToString + " AND ReturnTradeDiscPercent is not null", eConnString.BussinessOrData)
            Else
                ' Manufacturer-level fallback; it uses myMfgID, which stays 0 until BeforeEdit
                ' loads it, so with 0 this level matches only rows stored under mfgID 0.
                totRows = DataMaster.oSQL.Run.GetValue("SELECT COUNT(customerid) FROM mfg_discount WHERE customerid = " + _myCustomerID.ToString + " AND mfgID = " + myMfgID.ToString + " AND ReturnDiscPercent is not null", eConnString.BussinessOrData)
                If totRows > 0 Then
                    txtTDiscPer.Text = DataMaster.oSQL.Run.GetValue("SELECT ReturnDiscPercent FROM mfg_discount WHERE customerid = " + _myCustomerID.ToString + " AND mfgID = " + myMfgID.ToString + " AND ReturnDiscPercent is not null", eConnString.BussinessOrData)
                Else
                    ' Customer-wide fallback, used only when neither the item level nor the
                    ' manufacturer level has a return trade discount.
                    totRows = DataMaster.oSQL.Run.GetValue("SELECT COUNT(customerid) FROM trade_discount WHERE customerid = " + _myCustomerID.ToString + " AND ReturnDiscPercent is not null", eConnString.BussinessOrData)
                    If totRows > 0 Then
                        txtTDiscPer.Text = DataMaster.oSQL.Run.GetValue("SELECT ReturnDiscPercent FROM trade_discount WHERE customerid = " + _myCustomerID.ToString + " AND ReturnDiscPercent is not null", eConnString.BussinessOrData)
                    End If
                End If
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the chosen remark text into the ItemTran row of obs's current record; nothing is
    ''' written when no remark is selected (SelectedIndex -1).
    ''' </summary>
    Private Sub UpdateRemarks()
        Try
            If cboRemarks.SelectedIndex > -1 Then
                Dim Tmp_SQL As New HisabSys.sUpdateSQL
                Tmp_SQL.TABLEc = "ItemTran"
                Tmp_SQL.SETc = HisabSys.oLIB.GetExpr("remarks", cboRemarks.SelectedItem.ToString)
                Tmp_SQL.WHEREc = "hID=" & obs.Current("hID").ToString
                DataMaster.oSQL.Run.UpdateCommand(Tmp_SQL.GetSql)
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Sets the remark from the expiry date. An empty date, or one earlier than the journal date
    ''' plus ExpiryWarningDays, selects index 1; any other date selects index 2. For example, with
    ''' 30 warning days, an expiry 20 days after the journal date counts as expiring.
    ''' </summary>
    Private Sub dtExpDt_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtExpDt.Validated
        Try
            If dtExpDt.IsEmpty Then
                cboRemarks.SelectedIndex = 1
            Else
                ' The journal date is read from the database by _myJournalID rather than from the
                ' form, so the saved journal date is what counts.
                Dim myDt As Object = DataMaster.oSQL.Run.GetValue("SELECT journal_dt FROM journal WHERE hID = " + _myJournalID.ToString)
                myDt = DateAdd(DateInterval.Day, oOPTION1.ExpiryWarningDays, CDate(myDt))
                If dtExpDt.Value < myDt Then
                    cboRemarks.SelectedIndex = 1
                    ' TagValue runs only in add mode and only when obsItemTran has rows, because
                    ' it reads obsItemTran.Current; in edit mode the stored rates are kept.
                    If obsItemTran.Count > 0 Then
                        If oAEM1.addmode = True Then
                            TagValue("Expiry")
                        End If
                    End If
                Else
                    cboRemarks.SelectedIndex = 2
                    If obsItemTran.Count > 0 Then
                        If oAEM1.addmode = True Then
                            TagValue("Valid")
                        End If
                    End If
                End If
            End If
            ' Focus goes on to quantity after either branch, including when the date is empty.
            txtQty.Select()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A zero quantity pulls focus back to the field, but e.Cancel is not set, so validation itself
    ''' still succeeds.
    ''' </summary>
    Private Sub txtQty_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtQty.Validating
        Try
            If txtQty.Value = 0 Then
                txtQty.Focus()
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' "Valid" copies bill rate, trade rate and discounts from obsItemTran's current row; the item
    ''' discount field takes idiscPercent and LotPercent together. Tax comes from the item's taxID,
    ''' looked up by tmpItemID.
    ''' </summary>
    Private Sub TagValue(ByVal ItemType As String)
        Try
            If ItemType = "Valid" Then
                txtBillRate.Text = obsItemTran.Current("billRate")
                txtTradeRate.Text = obsItemTran.Current("TradeRate")
                txtIDiscPer.Text = obsItemTran.Current("idiscPercent") + obsItemTran.Current("LotPercent")
                txtTDiscPer.Text = obsItemTran.Current("TradeDiscPercent")
                cboTaxPercent.SelectedValue = DataMaster.oSQL.Run.GetValue("SELECT taxID FROM items WHERE hID = " + tmpItemID.ToString)
            ElseIf ItemType = "Expiry" Then
                ' The expiry rule comes from the SaleReturnDiscCalculation option, compared after
                ' trimming and upper-casing. "TRADE" copies the same values as "Valid". "MRP" sets
                ' only the bill rate to MRP. Any other value changes no rate fields.
                If oOPTION1.SaleReturnDiscCalculation.ToUpper.Trim = "TRADE" Then
                    txtBillRate.Text = obsItemTran.Current("billRate")
                    txtTradeRate.Text = obsItemTran.Current("TradeRate")
                    txtIDiscPer.Text = obsItemTran.Current("idiscPercent") + obsItemTran.Current("LotPercent")
                    txtTDiscPer.Text = obsItemTran.Current("TradeDiscPercent")
                    cboTaxPercent.SelectedValue = DataMaster.oSQL.Run.GetValue("SELECT taxID FROM items WHERE hID = " + tmpItemID.ToString)
                ElseIf oOPTION1.SaleReturnDiscCalculation.ToUpper.Trim = "MRP" Then
                    txtBillRate.Text = txtMrpAll.Value
                End If
                ' For expiring stock, FillDiscounts always runs afterwards, so any return discount
                ' settings found override the discounts just copied from the original sale.
                Call FillDiscounts()
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the per-item working values before a new item is entered; the conversion ratio is set
    ''' to 1 while every other value starts at 0.
    ''' </summary>
    Private Sub InitializeVariable()
        Try
            tmpItemID = 0
            myMfgID = 0
            lnConversionRatio = 1
            lnNetTradeRate = 0
            TradeDiscBeforeChange = 0
            IDiscBeforeChange = 0
            EDBeforeChange = 0
            myTradeDisc = 0
            myItemDisc = 0
            myED = 0

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' The rights check comes before the Try, so an unauthorised user is stopped without a query
    ''' being run.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        '' add user rights
        If Not LocalUsrRole.AddSalesReturn Then
            MessageBox.Show("You are not authorised to add sales return")
            e.Cancel = True
            Exit Sub
        End If
        Try
            ' Adding is cancelled once the grid holds max_bill rows; with max_bill 20, the
            ' twentieth row is the last that can be added.
            If DataGridView1.RowCount >= oOPTION1.max_bill Then
                MessageBox.Show("Max Item Reached")
                e.Cancel = True
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Captures the record being edited: item, stock before the edit, reference, conversion ratio
    ''' and manufacturer. Later handlers, including the discount and tax lookups, then work on that
    ''' record rather than on stale values.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        '' add user rights
        If Not LocalUsrRole.EditSalesReturn Then
            MessageBox.Show("You are not authorised to edit sales return")
            e.Cancel = True
            Exit Sub
        End If
        Try
            ' The navigator is DeRefreshed before obs.Current is read.
            RecNavigator1.DeRefresh()
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            Else
                tmpItemID = obs.Current("itemid")
                StockBeforeEdit = txtTotQty.Value
                myReferance = DataMaster.oSQL.Run.GetValue("SELECT referance FROM ItemTran WHERE hID = " + obs.Current("hID").ToString)
                lnConversionRatio = obs1.Current("ConversionRatio")
                myMfgID = DataMaster.oSQL.Run.GetValue("SELECT mfgID FROM items WHERE hID = " + tmpItemID.ToString)
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' No Try wraps this handler, so a failing query here goes to the caller instead of being shown
    ''' through clsCommon.ShowError.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        '' add user rights
        If Not LocalUsrRole.DeleteSalesReturn Then
            MessageBox.Show("You are not authorised to delete sales return")
            e.Cancel = True
            Exit Sub
        End If

        If obs.Count = 0 Then
            MessageBox.Show("No record")
            e.Cancel = True
        Else
            myReferance = DataMaster.oSQL.Run.GetValue("SELECT referance FROM ItemTran WHERE hID = " + obs.Current("hID").ToString)
            Dim chkTot As Object
            ' Counts other ItemTran rows (excluding this hID) for the same item with the same
            ' reference; if any exist the delete is cancelled with "Live transaction present".
            chkTot = DataMaster.oSQL.Run.GetValue("SELECT count(referance) FROM ItemTran WHERE hID <> " + obs.Current("hID").ToString + " AND itemID = " + obs1.Current("hID").ToString + " AND referance = " & ToSave(myReferance), eConnString.BussinessOrData)
            ' A Nothing result skips the check, so the delete goes ahead.
            If Not chkTot Is Nothing Then
                If chkTot > 0 Then
                    MessageBox.Show("Live transaction present")
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps at most one ItranDetails row per ItemTran hID. With no row, it inserts the invoice
    ''' number, purchase date (Null when empty), pre-GST choice index and creating user. With a row,
    ''' an empty date deletes it; otherwise the invoice, date and pre-GST fields are updated.
    ''' </summary>
    Private Sub InsertUpdateItemtranDetails(ByVal hID As Int32)
        Dim totRows As Int32 = DataMaster.oSQL.Run.GetCount("ItranDetails", "ItranID", eConnString.BussinessOrData, "ItranID = " + hID.ToString)
        If totRows = 0 Then

            '' Insert in Table
            Dim desTable As String = "ItranDetails"
            Dim desField As String = "ItranID,JournalID,journalGUID,PurchaseInvoice,PurchaseDate,brforegst,create_user"
            Dim setVal As String = hID.ToString + "," + _myJournalID.ToString + "," + ToSave(_myHguid) + "," + ToSave(txtInvoiceNo.Text.ToString) + "," + _
                        If(dtJournalDt.IsEmpty = True, "Null", ToSave(dtJournalDt.Value.ToLongDateString)) + "," + cboPreGST.SelectedIndex.ToString + "," + HisabSys.oLIB.update_by.ToString
            Try
                Try
                    ' Insert errors are shown as a message plus stack trace and are not rethrown,
                    ' so the caller goes on as if the insert had worked.
                    DataMaster.oSQL.Run.InsertCommand(desTable, desField, setVal, eConnString.BussinessOrData)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
                End Try
            Finally

            End Try
        Else
            ' Update Server
            If dtJournalDt.IsEmpty = True Then
                ' Clearing the purchase date removes the whole details row instead of leaving a
                ' row with a null date.
                DataMaster.oSQL.Run.DeleteCommand("ItranDetails", HisabSys.oLIB.GetExpr("ItranID", hID, 1), eConnString.BussinessOrData)
            Else
                Dim Tmp_SQL As New HisabSys.sUpdateSQL
                Tmp_SQL.TABLEc = "ItranDetails"
                Tmp_SQL.SETc = HisabSys.oLIB.GetExpr("PurchaseInvoice", txtInvoiceNo.Text.ToString) + "," + _
                            If(dtJournalDt.IsEmpty = True, "PurchaseDate = NULL", HisabSys.oLIB.GetExpr("PurchaseDate", dtJournalDt.Value.ToLongDateString, eDataType.DateSQL)) + "," + HisabSys.oLIB.GetExpr("brforegst", cboPreGST.SelectedIndex.ToString, eDataType.Numeric)
                Tmp_SQL.WHEREc = "ItranID = " + hID.ToString
                Try
                    Try
                        ' Update errors are reported the same way as insert errors and are also
                        ' swallowed.
                        DataMaster.oSQL.Run.UpdateCommand(Tmp_SQL.GetSql)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                        MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
                    End Try
                Finally
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only when both obs and obs1 have records. If showPopUp returns True, focus goes to
    ''' batch. Otherwise the checks below run independently, so both messages can appear in turn.
    ''' </summary>
    Private Sub txtMrpAll_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMrpAll.Validating
        If obs.Count > 0 And obs1.Count > 0 Then
            Try
                If showPopUp() Then
                    MyBase.Select()
                    txtBatch.Select()
                Else
                    If txtMrpAll.Value > 0 Then
                        MessageBox.Show("Sorry no previous referance found")
                        txtInvoiceNo.Select()
                    End If
                    ' With an item chosen, the "MRP blank" message is followed by the
                    ' earlier-sales grid as a guide for entering rates.
                    If tmpItemID > 0 Then
                        MessageBox.Show("MRP blank")
                        Call ShowDgvPreviousSales(tmpItemID)
                        txtInvoiceNo.Select()
                    End If
                End If
            Catch ex As Exception
                clsCommon.ShowError(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the navigator before refilling the fields, so they show whichever record is
    ''' current after the delete.
    ''' </summary>
    Private Sub oAEM1_AfterDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.AfterDel
        RecNavigator1.Refresh()
        fillvalueOnNavigation()
    End Sub

    ''' <summary>
    ''' Lets the user match the return against one of the customer's sales invoices; the ID column
    ''' has width 0, so it is hidden but still returned as the key.
    ''' </summary>
    Private Sub btnAdj_Click(sender As Object, e As EventArgs) Handles btnAdj.Click
        If LocalUsrRole.FindSales = False Then
            MessageBox.Show("You are not authorised to find sales")
            Exit Sub
        End If

        Try
            ListBrow.WindowSize = New Size(920, 500)
            ListBrow.CaptionList = ("Voucher,Date,Amount,Name,Address,ID")
            ListBrow.WidthList = ("100,100,100,300,300,0")
            ListBrow.CloseSupportForFilteredBlank = True
            ListBrow.BinarySearch = True
            ' Lists only sales vouchers dated on or before the return's journal date with an
            ' amount above the return's net amount (formatted with the invariant culture for SQL),
            ' oldest first.
            Dim sqlText As String = "SELECT voucher_id,journal_dt,dr_amt,CrAccNm,CrAccIdentifier,hID FROM AccountsLedger " & _
                                    "WHERE dr_side=0 AND entryScreen='Sales'  AND EntryType='Sales' AND CrAccID=" + _myCustomerID.ToString + " AND journal_dt<=" & ToSaveSql(_myJournalDate) & " AND dr_amt>" + System.Convert.ToString(obsTotal.Current("NetAmt"), System.Globalization.CultureInfo.InvariantCulture) + " ORDER BY journal_dt,voucher_no"
            Dim rv As Object
            rv = ListBrow.Show(sqlText, "hID", "CrAccNm", "Sales List", Nothing, 3)
            ' Nothing or 0 from the browser means no choice, and the matched invoice fields stay
            ' as they were.
            If Not rv Is Nothing Then
                If rv > 0 Then
                    ' The matched voucher number and date are both read back from AccountsLedger
                    ' by the chosen hID.
                    txtInvoiceMatched.Text = DataMaster.oSQL.Run.GetValue("SELECT voucher_id FROM AccountsLedger WHERE hID = " + rv.ToString)
                    dtInvoiceDtMatched.Value = DataMaster.oSQL.Run.GetValue("SELECT journal_dt FROM AccountsLedger WHERE hID = " + rv.ToString)
                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
