' A Windows form that expands a composite master item into its component lines for a sale bundle.
' The custom DE handler loads the master-item combo, and Fill lists that item's child items,
' taking unit and tax from ItemsList and batch and rates from the in-stock batch that expires
' first. Calculate prunes the grid and prices each line. Save runs the same pricing, then replaces
' the PurchaseOrderDetails rows for the journal GUID and reloads them read-only. Callers must set
' myJournalID and myJournalGUID before Fill and Save, because those values are stamped on each row
' and key the delete and the reload.
Imports System.Data.SqlClient
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.oLIB


Namespace HisabGST
    Public Class frmSaleBundle
        Dim obs As New BindingSource
        Dim obsItemTran As New BindingSource
        ''' <summary>
        ''' Rebound for each child item during Fill, so it only holds that child's ItemsList row
        ''' while the child's line is built.
        ''' </summary>
        Dim obs1 As New BindingSource
        Dim oACC1 As New oAccounts

        Dim strhGUID As String = ""
        Dim strJournalGUID As String = ""
        Dim lnJournal_hID As Integer = 0
        Dim lnVoucherNo As Integer = 0
        Dim obsReportItemLedger As New BindingSource
        ''' <summary>
        ''' Working table for the Fill grid, rebuilt on every Fill, and r is the row currently being
        ''' filled.
        ''' </summary>
        Dim dt1 As New DataTable
        Dim r As DataRow


        ''' <summary>
        ''' Copied into the JournalID column of every row built by Fill.
        ''' </summary>
        Private _myJournalID As Integer = 0
        Public Property myJournalID As Integer
            Get
                Return _myJournalID
            End Get
            Set(value As Integer)
                _myJournalID = value
            End Set
        End Property


        ''' <summary>
        ''' Keys both the delete and the reload in Save, and is copied into the JournalGUID column
        ''' of each filled row.
        ''' </summary>
        Private _myJournalGUID As String = ""
        Public Property myJournalGUID As String
            Get
                Return _myJournalGUID
            End Get
            Set(value As String)
                _myJournalGUID = value
            End Set
        End Property
        Private _myJournalDate As Date = Now

        Public Property myJournalDate As Date
            Get
                Return _myJournalDate
            End Get
            Set(value As Date)
                _myJournalDate = value
            End Set
        End Property


        ''' <summary>
        ''' Lists active items with PrimaryLavelID 3 and is_ledger below 2, sorted by name.
        ''' SelectedIndex -1 leaves nothing chosen, so Fill returns an empty list until the user
        ''' picks a master item.
        ''' </summary>
        Private Sub frmSaleBundle_DE() Handles Me.DE
            Try
                Me.CancelButton = btnExit
                With cboMFG
                    .DataSource = (oSQL.openQuery("select nm,hID from items where is_inactive = 'False' AND PrimaryLavelID=3 AND is_ledger < 2 ORDER BY nm", eConnString.Bussiness, -100))

                    .DisplayMember = "nm"
                    .ValueMember = "hID"
                    .SelectedIndex = -1
                End With
            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        End Sub

        Private Sub frmSaleBundle_Load(sender As Object, e As EventArgs) Handles Me.Load
            txtQty.Text = 1
        End Sub

        Private Sub btnExit_Click(sender As Object, e As EventArgs)
            Me.Close()
        End Sub

        Private Sub btnFillItems_Click(sender As Object, e As EventArgs) Handles btnFillItems.Click
            Try
                Dim dt As New DataTable
                dt.Clear()

                ' With no master selected, the WHERE 1 = 0 query returns no rows but keeps the
                ' same column shape, so the grid binds to an empty list instead of failing.
                If cboMFG.SelectedIndex >= 0 Then
                    dt = oSQL.openQuery("SELECT ltrim(rtrim(items.nm)) as nm, CompositeItems.qty, CompositeItems.ChildItemHID
                                                                              FROM CompositeItems INNER JOIN items ON CompositeItems.ChildItemHID = items.hID WHERE MasterItemHID = " & CInt(cboMFG.SelectedValue).ToString, eConnString.Bussiness, -100)
                Else
                    dt = oSQL.openQuery("SELECT ltrim(rtrim(items.nm)) as nm, CompositeItems.qty, CompositeItems.ChildItemHID
                                                                              FROM CompositeItems INNER JOIN items ON CompositeItems.ChildItemHID = items.hID WHERE 1 = 0", eConnString.Bussiness, -100)

                End If

                dt1 = New DataTable
                dt1.Columns.Add("ItemName", GetType(String))
                dt1.Columns.Add("JournalID", GetType(Integer))
                dt1.Columns.Add("JournalGUID", GetType(String))
                dt1.Columns.Add("ItemID", GetType(Integer))
                dt1.Columns.Add("SaleUnitID", GetType(Integer))
                dt1.Columns.Add("TaxID", GetType(Integer))
                dt1.Columns.Add("TaxPercent", GetType(Decimal))
                dt1.Columns.Add("referance", GetType(String))
                dt1.Columns.Add("batch", GetType(String))
                dt1.Columns.Add("TaxRate", GetType(Decimal))
                dt1.Columns.Add("MRP", GetType(Decimal))
                dt1.Columns.Add("TaxAmt", GetType(Decimal))

                For Each rr As DataRow In dt.Rows
                    r = dt1.NewRow()
                    r("ItemName") = rr("nm").ToString.Trim
                    r("JournalID") = _myJournalID
                    r("JournalGUID") = _myJournalGUID
                    r("ItemID") = rr("ChildItemHID")
                    ' If the child has no ItemsList row, SaleUnitID, TaxID and TaxPercent stay
                    ' DBNull, and TaxAmt is also skipped further down.
                    obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & CInt(rr("ChildItemHID")).ToString, -100)

                    If obs1.Count > 0 Then
                        r("SaleUnitID") = obs1.Current("SaleUnitID")
                        r("TaxID") = obs1.Current("TaxID")
                        r("TaxPercent") = obs1.Current("taxpercent")
                    End If

                    ' SaleQty>0 with TOP(1) ordered by ExpDt picks the in-stock batch that expires
                    ' soonest.
                    Using dtStk As DataTable = oSQL.openQuery("SELECT TOP(1) batch,SaleQty,ExpDt,mrpall,TradeRate,referance FROM BatchStockDetails WHERE SaleQty>0 AND ItemID = " & CInt(rr("ChildItemHID")).ToString & " ORDER BY ExpDt", -100)
                        If dtStk.Rows.Count > 0 Then
                            r("referance") = dtStk.Rows(0)("referance").ToString
                            r("batch") = dtStk.Rows(0)("batch").ToString
                            r("TaxRate") = dtStk.Rows(0)("TradeRate").ToString
                            r("MRP") = dtStk.Rows(0)("mrpall").ToString
                            ' Tax is computed on the trade rate. For example, a TradeRate of 200
                            ' at 12 percent gives 200 * 12 / 100 = 24. The TaxRate column holds
                            ' TradeRate itself.
                            If obs1.Count > 0 Then r("TaxAmt") = (dtStk.Rows(0)("TradeRate") * obs1.Current("taxpercent")) / 100

                            ' Finds the most recent debit-side ledger entry for this batch
                            ' reference and item, then shows its Prate in a message box for each
                            ' child.
                            Using dtItemLedger As DataTable = oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE  dr_side=1 AND referance = " & ToSave(dtStk.Rows(0)("referance").ToString) & " AND itemID =" & CInt(rr("ChildItemHID")).ToString & " ORDER BY journal_dt DESC", eConnString.Bussiness, -100)
                                If dtItemLedger.Rows.Count > 0 Then
                                    MessageBox.Show(dtItemLedger.Rows(0)("Prate").ToString)
                                End If
                            End Using

                        Else
                            MessageBox.Show("Adiquote stock not available for " + rr("nm").ToString.Trim)
                            ' One child without stock aborts the whole Fill. The grid keeps its
                            ' previous data source, and the rows built so far are never shown.
                            Exit Sub
                        End If

                    End Using
                    dt1.Rows.Add(r)
                Next
                dgvSaleBundle.DataSource = dt1
                dgvSaleBundle.Enabled = True
            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        End Sub

        Private Sub btnCalculate_Click(sender As Object, e As EventArgs) Handles btnCalculate.Click
            Try
                Dim rowIndex As Integer
                Dim GrossAmount As Decimal = 0
                Dim cellText As String = ""
                ' Walks backwards so that RemoveAt does not shift rows that are still to be
                ' visited. Any row whose column 4 is blank is dropped.
                For rowIndex = dgvSaleBundle.Rows().Count - 1 To 0 Step -1
                    cellText = dgvSaleBundle.Rows()(rowIndex).Cells(4).Value.ToString
                    If Len(cellText) = 0 Then dgvSaleBundle.Rows().RemoveAt(rowIndex)
                Next

                For i As Integer = 0 To (dgvSaleBundle.RowCount() - 1)
                    If Len(dgvSaleBundle(4, i).Value) > 0 And Len(dgvSaleBundle(1, i).Value) > 0 Then
                        Try
                            ' Columns are read by position, matching the layout reloaded after
                            ' save: 1 is the bill rate, 4 the ordered qty, 6 the GST percent, 7
                            ' the amount. For example, rate 100, qty 3 and GST 18 give 300 + 300 *
                            ' 18 * 0.01 = 354.
                            dgvSaleBundle(7, i).Value = (CDec(dgvSaleBundle(4, i).Value) * CDec(dgvSaleBundle(1, i).Value)) + ((CDec(dgvSaleBundle(4, i).Value) * CDec(dgvSaleBundle(1, i).Value) * CDec(dgvSaleBundle(6, i).Value)) * 0.01)
                            GrossAmount = GrossAmount + CDec(dgvSaleBundle(7, i).Value)

                        Catch ex As Exception
                            ' The error is reported and the loop goes on, so a row that fails to
                            ' convert is left out of the gross total.
                            HisabError.clsCommon.ShowError(ex)
                        End Try
                    End If
                Next
                txtGrossAmount.Text = GrossAmount.ToString
                dgvSaleBundle.Refresh()

            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        End Sub

        Private Sub btnSaveDetails_Click(sender As Object, e As EventArgs) Handles btnSaveDetails.Click
            Try

                Dim rowIndex As Integer
                Dim GrossAmount As Decimal = 0
                Dim cellText As String = ""
                ' Same pruning and pricing as Calculate, so the saved rows match the amounts
                ' shown.
                For rowIndex = dgvSaleBundle.Rows().Count - 1 To 0 Step -1
                    cellText = dgvSaleBundle.Rows()(rowIndex).Cells(4).Value.ToString
                    If Len(cellText) = 0 Then dgvSaleBundle.Rows().RemoveAt(rowIndex)
                Next

                For i As Integer = 0 To (dgvSaleBundle.RowCount() - 1)
                    If Len(dgvSaleBundle(4, i).Value) > 0 And Len(dgvSaleBundle(1, i).Value) > 0 Then
                        ' Unlike Calculate, conversion errors here are swallowed silently, and the
                        ' row simply adds nothing to the gross.
                        Try
                            dgvSaleBundle(7, i).Value = (CDec(dgvSaleBundle(4, i).Value) * CDec(dgvSaleBundle(1, i).Value)) + ((CDec(dgvSaleBundle(4, i).Value) * CDec(dgvSaleBundle(1, i).Value) * CDec(dgvSaleBundle(6, i).Value)) * 0.01)
                            GrossAmount = GrossAmount + CDec(dgvSaleBundle(7, i).Value)

                        Catch ex As Exception

                        End Try
                    End If

                Next
                txtGrossAmount.Text = GrossAmount.ToString
                dgvSaleBundle.Refresh()

                ' All existing detail rows for this journal GUID are deleted first, so saving
                ' again replaces the details instead of duplicating them.
                oSQL.Run.NonQuery("delete from PurchaseOrderDetails where journalGUID = " & ToSave(_myJournalGUID), eConnString.Bussiness, -100)

                If dgvSaleBundle.RowCount > 0 Then
                    For j As Integer = 0 To (dgvSaleBundle.RowCount() - 1)
                        If Len(dgvSaleBundle(4, j).Value) > 0 And Len(dgvSaleBundle(1, j).Value) > 0 Then
                            Try

                                ' Arguments by grid position: item ID from column 9, name from 0,
                                ' qty from 4, free qty from 5, bill rate from 1, remarks from 8,
                                ' GST from 6. Val turns a blank free qty or GST into 0.
                                InsertDetails(_myJournalID, _myJournalGUID, dgvSaleBundle(9, j).Value, dgvSaleBundle(0, j).Value, dgvSaleBundle(4, j).Value, Val(dgvSaleBundle(5, j).Value), dgvSaleBundle(1, j).Value, dgvSaleBundle(8, j).Value, Val(dgvSaleBundle(6, j).Value))

                            Catch ex As Exception

                            End Try
                        End If
                    Next
                End If

                ' Reloads what was saved, ordered by hID. SALES and CLOSING are blank
                ' placeholders, and AMOUNT is recomputed in SQL with the same formula as
                ' Calculate. Disabling the grid stops edits to the saved lines.
                dgvSaleBundle.DataSource = oSQL.openQuery("SELECT nm,billRate,'' as SALES,'' AS CLOSING,qty AS [ORDER],freeqty,GST,((billRate*qty)+(billRate*qty*GST*0.01)) AS AMOUNT,remarks,itemID from PurchaseOrderDetails WHERE journalGUID = " & ToSave(_myJournalGUID.ToString) & " ORDER BY hID", eConnString.Bussiness, -100)
                dgvSaleBundle.Enabled = False
            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        End Sub

        Private Sub InsertDetails(ByVal JournalID As Integer, ByVal journalGUID As String, ByVal ItemID As Integer, ByVal nm As String, ByVal qty As Decimal, ByVal freeqty As Decimal, ByVal billrate As Decimal, remarks As String, ByVal GST As Decimal)

        End Sub
    End Class
End Namespace
