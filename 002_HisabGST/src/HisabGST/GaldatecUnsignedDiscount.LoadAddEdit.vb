' Loads, shows and edits the item lines of one sales journal, chosen by _myJournalID and _myHguid.
' On load it binds this journal's item rows and totals to grids and formats them. After that, the
' add/edit controller's events do the work. AfterModeChange clears discount state and locks
' inputs. OnAddEdit fills the entry panel, either from the latest ledger row of the current line
' (edit) or from an item picked from a stock list (add). BeforeSave then checks quantity, batch
' stock and credit limit. Add mode leaves tmpItemID and myReferance set, and BeforeSave reads them
' back for its stock query.
Imports HisabSys.Controls
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraReports.UI
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports DevExpress.Utils.Calendar.Model
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports DevExpress.Utils.Extensions
Imports Newtonsoft.Json.Linq
Imports HisabSys
Imports HisabSys.oLIB
Imports System.Xml.Serialization

Namespace HisabGST
Partial Public Class GaldatecUnsignedDiscount
    Inherits HisabSys.oFormBase















    ''' <summary>
    ''' Runs once as the form opens. Any exception is shown instead of raised, so a failing query
    ''' here leaves every later grid setting unapplied.
    ''' </summary>
    Private Sub GaldatecUnsignedDiscount_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Try

            ' Customer ID 27 alone sets IsCashCustomer. In add mode OnAddEdit checks this flag to
            ' skip the per-customer item and trade discount defaults.
            If Me._myCustomerID = 27 Then
                IsCashCustomer = True
            Else
                IsCashCustomer = False
            End If

            With RecNavigator1

                .SetConnString()

                ' Limits the navigator's parent rows to this journal, so obs.Count below counts
                ' only this journal's item lines.
                .TableParent.Filter = "journalID =" & _myJournalID.ToString

                .SetPARENT(obs, "ItemTran", "hID")
            End With

            ' With no item lines yet, the same queries run with WHERE 1 = 0. Both grids still get
            ' their column schema but no rows, which the index-based column formatting below
            ' needs.
            If obs.Count > 0 Then

                DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & _myHguid.ToSave & " ORDER BY hID")

                obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE JournalID = " & _myJournalID.ToString)

            Else

                DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE 1 = 0 ")

                obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotMRP,TotTrade,NetAmt,TotNetTrade,TotPrate,TotProfit FROM ItemTranGroupByJournalGUID WHERE 1 = 0 ")


            End If

            With DataGridView1

                .ScrollBars = ScrollBars.Vertical

                .ReadOnly = True

                .AlternatingRowOn = True

                .RowHeades.RowNumbersOn = True
                .RowHeades.HeadersWidth = 40

            End With

            With DataGridView1.ColDisplay

                .CaptionList = "Item, Quantity,Net Amount, hID"

                ' Widths match the four query columns by position; a width of 0 hides Net Amount
                ' and hID.
                .WidthList = "175,80,0,0"


            End With

            With DataGridView1.ColHeades

                .ApplyCustom = True

                .FillColor.FillColor = Color.Pink
                .FillColor.FillColorA = Color.DarkGreen
                .FillColor.FillColorB = Color.Yellow
                .FillColor.FillColorC = Color.Firebrick


            End With


            DataGridView1.Font = New System.Drawing.Font(DataGridView1.Font.FontFamily, 11)
            DataGridView1.ColHeades.HeadersHeight = 30

            ' Column 1 is totQty, shown with two decimals.
            DataGridView1.Columns(1).DefaultCellStyle.Format = "n2"

            ' Moves to the last row, which under ORDER BY hID is the line with the highest hID.
            DataGridView1.GoRowBottom()

            ' Only the column schema is loaded here. Rows are filled by ShowDgvPreviousSales once
            ' an item is picked in add mode.
            dgvPreviousSales.DataSource = DataMaster.oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE 1=0")

            With dgvPreviousSales
                .ScrollBars = ScrollBars.Vertical

                .ReadOnly = True

                .AlternatingRowOn = True

                .RowHeades.RowNumbersOn = False
                .RowHeades.HeadersWidth = 20

            End With

            With dgvPreviousSales.ColDisplay

                .CaptionList = "Date,Bill,Party,Batch,MRP,Trade,I.Dis%,T.Dis%,Qty,Lot%,Lot Ratio"

                ' Eleven widths for the eleven selected columns, in query order.
                .WidthList = "90,100,225,100,70,70,60,60,75,50,100"

            End With

            dgvPreviousSales.Font = New System.Drawing.Font(DataGridView1.Font.FontFamily, 11)

            dgvPreviousSales.ColHeades.HeadersHeight = 20
            ' Indexes 4 to 9 are mrpall, TradeRate, idiscPercent, TradeDiscPercent, totSaleQty and
            ' LotPercent. The quantity gets one decimal; rates and percents get two.
            dgvPreviousSales.Columns(4).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(5).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(6).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(7).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(8).DefaultCellStyle.Format = "n1"
            dgvPreviousSales.Columns(9).DefaultCellStyle.Format = "n2"

        Catch ex As Exception

            HisabError.clsCommon.ShowError(ex)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Runs after every mode change. It zeroes the per-line discount and ED values, clears the
    ''' discount and lot fields, and locks batch, total quantity and product name, so nothing from
    ''' the previous line carries over. Resetting lnTempBillRate to 0 makes OnAddEdit take the bill
    ''' rate from the ledger's TradeRate.
    ''' </summary>
    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange

        Try

            myED = 0
            myItemDisc = 0
            myTradeDisc = 0

            txtBatch.Enabled = False
            txtTotQty.Enabled = False
            txtProductName.Enabled = False

            PanelPurchase.Visible = False

            txtTdisP.Text = 0
            txtIdisP.Text = 0

            txtLotP.Text = ""

            lnTempBillRate = 0

        Catch ex As Exception

            HisabError.clsCommon.ShowError(ex)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Fires as adding or editing starts and fills the entry panel before the user types. NCCD,
    ''' cess and suffered-tax fields are enabled only when the matching option is on.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit

        If oOPTION1.SupportCST Then
            txtNccdPercent.Enabled = True
            txtCessPercent.Enabled = True
        Else
            txtNccdPercent.Enabled = False
            txtCessPercent.Enabled = False
        End If

        If oOPTION1.SupportSufferedTax Then
            txtTaxSuff.Enabled = True
        Else
            txtTaxSuff.Enabled = False
        End If

        Try

            ' The purchase panel is shown but disabled, so its values are display-only.
            PanelPurchase.Visible = True
            PanelPurchase.Enabled = False

            txtTdisP.Text = 0
            txtIdisP.Text = 0

            txtLotP.Text = ""

            ' Current totals are captured here, before any field of the line changes.
            lnTotProfit = Me.txtTotProfit.Value
            lnTotNetAmount = Me.txtTotNet.Value


            ' Editing an existing line reloads the newest debit-side ledger row for the held batch
            ' reference and this line's item, then shows its discounts.
            If Me.oAEM1.editmode = True And Not Me.oAEM1.addmode Then

                obsItemLedger.DataSource = DataMaster.oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE " &
                                                                       " dr_side=1 AND referance = " & myReferance.ToSave & " AND itemID =" & Me.obs.Current("ItemID").ToString & " ORDER BY journal_dt DESC")

                If obsItemLedger.Count > 0 Then

                    txtTdisP.Text = obsItemLedger.Current("TradeDiscPercent")
                    ' The item discount shown combines lot percent and item discount percent, e.g.
                    ' LotPercent 2 and IdiscPercent 3 display as 5.
                    txtIdisP.Text = obsItemLedger.Current("LotPercent") + obsItemLedger.Current("IdiscPercent")
                    txtLotP.Text = obsItemLedger.Current("LotPercentTxt")

                    ' When bill rate equals trade rate, the stored trade discount percent becomes
                    ' the max percent. Otherwise the gap is taken as a percent of TradeRate, e.g.
                    ' TradeRate 200 and BillRate 180 give (200 - 180) / 200 * 100 = 10. A
                    ' TradeRate of 0 or less leaves the field unchanged and avoids dividing by
                    ' zero.
                    Dim myTradeDiscAmt As Decimal = obsItemLedger.Current("TradeRate") - obsItemLedger.Current("BillRate")

                    If myTradeDiscAmt = 0 Then
                        txtMaxPercent.Text = obsItemLedger.Current("TradeDiscPercent")
                    Else
                        If obsItemLedger.Current("TradeRate") > 0 Then
                            txtMaxPercent.Text = myTradeDiscAmt / obsItemLedger.Current("TradeRate") * 100
                        End If

                    End If


                End If

            End If


            If Me.oAEM1.addmode = True Then

                lnGrossProfitBeforeEdit = 0
                lnTotNetAmountBeforeEdit = 0

                myReferance = ""
                dtExpDt.Value = Nothing

                Dim tmpItemHID As Integer = 0
                Dim tmpItemID As Decimal = 0


                Dim myArrayStock As ArrayList = Nothing

                ' Nothing back from the list leaves both values 0. Index 0 is read as an item hID
                ' and index 1 as an item ID.
                myArrayStock = ShowItemListArray()


                If Not myArrayStock Is Nothing Then
                    tmpItemHID = myArrayStock(0)
                    tmpItemID = myArrayStock(1)
                End If


                ' There are three outcomes. A picked hID with item ID 0 is reported as out of
                ' stock and cancelled. A picked hID is loaded. No pick cancels silently. Both
                ' cancel paths return focus to btnAdd.
                If tmpItemHID > 0 AndAlso tmpItemID = 0 Then
                    MessageBox.Show("No Stock Available")


                    Me.oAEM1.PerformCancel()
                    Me.Focus()
                    btnAdd.Select()

                    Exit Sub

                ElseIf tmpItemHID > 0 Then

                    obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & tmpItemHID)
                    ' tmpItemID is taken from the ItemsList row's hID, not from the array's second
                    ' value.
                    Me.tmpItemID = obs1.Current("hID")

                    tagItems()
                    Me.Focus()

                Else

                    obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0")
                    Me.tmpItemID = 0

                    Me.oAEM1.PerformCancel()
                    Me.Focus()
                    btnAdd.Select()

                    Exit Sub

                End If

                ' Only customers not flagged as cash get customer-specific item and trade discount
                ' defaults.
                If Me.IsCashCustomer = False Then
                    txtIDiscPer.Text = TagItemDiscount(_myCustomerID, Me.tmpItemID)
                    txtTDiscPer.Text = TagTradeDiscount(_myCustomerID, Me.tmpItemID)
                Else
                End If

                ShowDgvPreviousSales(Me.tmpItemID)

                ' Batch lookup uses the journal date plus ExpiryWarningDays, e.g. a journal dated
                ' the 1st with 30 warning days passes the 31st.
                Dim myDate As Object = DataMaster.oSQL.Run.GetValue("SELECT journal_dt FROM journal WHERE hID = " & _myJournalID.ToString)

                myDate = DateAdd(DateInterval.Day, oOPTION1.ExpiryWarningDays, CDate(myDate))

                ' Sums valid ItemTran sale quantities per MRP and keeps only MRP groups with
                ' positive stock. No group at all means no stock, and the add is cancelled.
                Using dt2 As DataTable = DataMaster.oSQL.openQuery(
                                "SELECT SUM(SignedSaleQty) AS SaleQty,ItemID,mrpall
                                                                    FROM dbo.ItemTran WITH (NOLOCK)
                                                                    WHERE (isvalid = 1) AND ItemID = " & Me.tmpItemID.ToString & "
                                                                    GROUP BY ItemID,mrpall
                                                                    having SUM(SignedSaleQty)>0")

                    If dt2.Rows.Count > 0 Then

                        ' The batch reference chosen here is kept in myReferance, which the ledger
                        ' query below and BeforeSave's stock check both filter on.
                        myReferance = oLookList1.lookList_SalableBatchStockDetails(obs1.Current("hID"), myDate)

                        txtQty.Focus()


                        ' More than one MRP group in stock puts "A" in Remarks; a single group
                        ' clears it.
                        If dt2.Rows.Count > 1 Then
                            txtRemarks.Text = "A"
                        Else
                            txtRemarks.Text = ""
                        End If

                    Else

                        MessageBox.Show("No Stock Available")

                        Me.oAEM1.PerformCancel()

                        Exit Sub

                    End If

                End Using

                obsItemLedger.DataSource = DataMaster.oSQL.openQuery("SELECT TOP(1) * FROM ItemLedgerForSalePurchaseGrid WHERE " &
                                                                       " dr_side=1 AND referance = " & myReferance.ToSave & " AND itemID =" & Me.tmpItemID.ToString & " ORDER BY journal_dt DESC")

                If obsItemLedger.Count > 0 Then

                    myBatch = obsItemLedger.Current("batch")

                    Me.txtBatch.Text = myBatch
                    Me.txtMyBatch.Text = myBatch

                    ' Quantity defaults to the whole remaining sale quantity of the chosen batch
                    ' reference.
                    txtQty.Text = DataMaster.oSQL.Run.GetValue("SELECT sum(saleQty) FROM BatchStock WHERE referance = " & myReferance.ToSave & " AND itemid =" & Me.tmpItemID.ToString)

                    ' A nonzero lnTempBillRate overrides the ledger TradeRate as the bill rate.
                    If lnTempBillRate = 0 Then
                        txtBillRate.Text = obsItemLedger.Current("TradeRate")
                    Else
                        txtBillRate.Text = lnTempBillRate
                    End If

                    txtMrpAll.Text = obsItemLedger.Current("mrpall")

                    PurchaseED = obsItemLedger.Current("EDamt")

                    Me.TxtPrate.Text = obsItemLedger.Current("Prate")

                    ' A DBNull expiry date is replaced by oLIB.Dates.DateNull so the date control
                    ' gets a value.
                    Me.dtExpDt.Value = IIf(IsDBNull(obsItemLedger.Current("expdt")), oLIB.Dates.DateNull, obsItemLedger.Current("expdt"))

                    txtTdisP.Text = obsItemLedger.Current("TradeDiscPercent")
                    txtIdisP.Text = obsItemLedger.Current("LotPercent") + obsItemLedger.Current("IdiscPercent")
                    txtLotP.Text = obsItemLedger.Current("LotPercentTxt")

                    Dim myAddlCess As Object = DataMaster.oSQL.Run.GetValue("SELECT AddlCess FROM items WHERE hID = " & Me.tmpItemID.ToString)


                    ' AddlCess is copied only when the item holds a non-blank value above 0;
                    ' otherwise the field keeps its current content.
                    If myAddlCess.ToString.Trim <> "" Then
                        If myAddlCess > 0 Then
                            txtAddlCessRt.Text = myAddlCess
                        End If
                    End If

                    Dim myTradeDiscAmt As Decimal = obsItemLedger.Current("TradeRate") - obsItemLedger.Current("BillRate")

                    If myTradeDiscAmt = 0 Then
                        txtMaxPercent.Text = obsItemLedger.Current("TradeDiscPercent")
                    Else
                        If obsItemLedger.Current("TradeRate") > 0 Then
                            txtMaxPercent.Text = myTradeDiscAmt / obsItemLedger.Current("TradeRate") * 100
                        End If

                    End If

                Else

                    ' Without a ledger row for the batch, the batch is set to ".", the same value
                    ' BeforeSave puts in a blank batch.
                    Me.txtBatch.Text = "."

                End If
                ' Discount percents from obsItemTran's current row fill the item and trade
                ' discount fields only where these are still 0, so customer-specific defaults set
                ' above take precedence.
                If Me.obsItemTran.Count > 0 Then

                    If Me.obsItemTran.Current("idiscPercent") > 0 And Me.txtIDiscPer.Value = 0 Then
                        Me.txtIDiscPer.Text = Me.obsItemTran.Current("idiscPercent")
                    End If

                    If Me.obsItemTran.Current("TradeDiscPercent") > 0 And Me.txtTDiscPer.Value = 0 Then
                        Me.txtTDiscPer.Text = Me.obsItemTran.Current("TradeDiscPercent")
                    End If

                End If

            End If

            ' Discount and ED values are zeroed again at the end in every mode, then focus goes to
            ' quantity.
            Me.myTradeDisc = 0
            Me.myItemDisc = 0
            Me.myED = 0

            Me.Focus()
            txtQty.Select()

        Catch ex As Exception

            HisabError.clsCommon.ShowError(ex)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Validates before the controller saves; leaving e.Cancel True stops the save. The checks run
    ''' in order, and the first one that fails decides the outcome.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave

        Try

            Dim bolIsValid As Boolean = False

            If txtBatch.Text.Trim = "" Then
                txtBatch.Text = "."
            End If


            ' A total quantity of 0 or less cancels at once, before any database query.
            If Me.txtTotQty.Value <= 0 Then
                Msg.Show("Stock Blank or Negative", Me.Text)
                bolIsValid = False
                Me.txtQty.Focus()
                e.Cancel = True
                Exit Sub
            End If

            ' Reads the live remaining stock for the chosen item and batch reference.
            Dim decRealStock As Object = DataMaster.oSQL.Run.GetValue("SELECT sum(saleQty) FROM BatchStock WHERE itemID = " & tmpItemID.ToString & " AND referance = " & myReferance.ToSave.ToString)

            ' An empty result counts as no stock. In add mode the full quantity must fit in stock.
            ' In edit mode only the increase over StockBeforeEdit must fit, e.g. raising a line
            ' from 10 to 15 with 3 left needs 5 and fails, while 10 to 12 needs 2 and passes.
            If Not (Len(decRealStock.ToString) > 0) Then

                Msg.Show("Adequete stock not available", Me.Text)
                bolIsValid = False
                Me.txtQty.Focus()

            ElseIf Me.txtTotQty.Value > decRealStock And Me.oAEM1.addmode Then

                Msg.Show("Adequete stock not available", Me.Text)
                bolIsValid = False
                Me.txtQty.Focus()

            ElseIf (Me.txtTotQty.Value - StockBeforeEdit) > decRealStock And Me.oAEM1.editmode Then

                Msg.Show("Adequete stock not available", Me.Text)
                bolIsValid = False
                Me.txtQty.Focus()

            ElseIf lnDueLimit > 0 And Me.txtTotNet.Value > lnAvailableLimit Then

                ' The credit check applies only when lnDueLimit is above 0. On failure the whole
                ' add/edit is cancelled, instead of focus returning to quantity.
                Msg.Show("Credit Limit Exceed", Me.Text)
                bolIsValid = False
                Me.oAEM1.PerformCancel()

            Else

                bolIsValid = True

            End If

            e.Cancel = (Not bolIsValid)

        Catch ex As Exception

            HisabError.clsCommon.ShowError(ex)
            ' Any exception during validation blocks the save.
            e.Cancel = True

        Finally

        End Try

    End Sub

End Class
End Namespace
