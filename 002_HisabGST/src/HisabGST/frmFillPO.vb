' Builds and saves the item lines of a purchase order for one journal entry and one vendor. Before
' showing the form, the caller sets myJournalID, myJournalGUID, myVendorID and myJournalDate. Load
' shows the lines already stored in PurchaseOrderDetails under that GUID as a locked grid. Fill
' Items replaces the grid with candidate items for the vendor, each with an average rate, the
' sales over a chosen number of days ending on the journal date, and the stock; the user then
' types Order, Free and Remarks. Calculate and Save both drop rows with no order and total each
' amount with GST. Save then replaces the stored lines and reloads them, while moving between rows
' shows the item's recent purchases in the lower grid.
Imports System.Data
Imports System.Data.SqlClient
Imports HisabSys
Imports HisabSys.oLIB
Imports HisabSys.Controls
Imports HisabSys.DataMaster.oSQL
Imports DataMaster.DataMaster
Imports HisabSys.DataMaster
Imports DevExpress.XtraPrinting
Imports Newtonsoft
Imports Newtonsoft.Json
Imports HisabGST.HisabError

Namespace HisabGST
''' <summary>
''' The form handles both the DE event raised through oFormBase and the standard Load event. Between
''' them they set up the manufacturer list, the default basis and the saved order lines.
''' </summary>
Public Class frmFillPO
    Inherits oFormBase

    Dim obs As New BindingSource
    Dim obsItemTran As New BindingSource
    Dim oLookList1 As New oLookList
    Dim oACC1 As New oAccounts
    Dim strhGUID As String = ""
    Dim strJournalGUID As String = ""
    Dim lnJournal_hID As Integer = 0
    Dim lnVoucherNo As Integer = 0
    Dim obsReportItemLedger As New BindingSource
    ''' <summary>
    ''' Backing fields for the four public properties. Load, every fill query and Save read these
    ''' fields directly, so the caller must set the properties before the form is shown.
    ''' </summary>
    Private _myJournalID As Integer = 0
    Private _myJournalGUID As String = ""
    Private _myVendorID As Integer = 0
    ''' <summary>
    ''' Starts as the moment the form object is created, so if the caller never sets myJournalDate,
    ''' the sales window ends on that day.
    ''' </summary>
    Private _myJournalDate As Date = Now
    Private dt As DataTable = Nothing

    Public Property myJournalID As Integer
        Get
            Return _myJournalID
        End Get
        Set(value As Integer)
            _myJournalID = value
        End Set
    End Property
    ''' <summary>
    ''' Ties the order lines to their journal. Load, the delete in Save and the reload after saving
    ''' all filter PurchaseOrderDetails by this value.
    ''' </summary>
    Public Property myJournalGUID As String
        Get
            Return _myJournalGUID
        End Get
        Set(value As String)
            _myJournalGUID = value
        End Set
    End Property
    ''' <summary>
    ''' Marks the last day of the sales window in every fill query, and the stock cut-off in
    ''' full-item mode. In VB, DateTime is the same type as the Date backing field.
    ''' </summary>
    Public Property myJournalDate As DateTime
        Get
            Return _myJournalDate
        End Get
        Set(value As DateTime)
            _myJournalDate = value
        End Set
    End Property


    ''' <summary>
    ''' Limits every fill query to this vendor and is passed to the manufacturer picker in full-item
    ''' mode.
    ''' </summary>
    Public Property myVendorID As Integer
        Get
            Return _myVendorID
        End Get
        Set(value As Integer)
            _myVendorID = value
        End Set
    End Property

    ''' <summary>
    ''' Makes Esc close the form by way of CancelButton, and loads the manufacturer combo. Setting
    ''' SelectedIndex to -1 leaves no manufacturer chosen, so Fill Items takes its branch for all of
    ''' the vendor's manufacturers until the user picks one.
    ''' </summary>
    Private Sub frmFillPO_DE() Handles Me.DE
        Try

            Me.CancelButton = btnExit

            With cboMFG
                ' Lists the ListMaster rows whose underGroupID is 3, sorted by name. hID becomes
                ' SelectedValue, which Fill Items pastes into its mfgID filter.
                .DataSource = openQuery("select nm,hID from ListMaster WHERE underGroupID=3 ORDER BY nm", eConnString.BussinessOrData, -100)
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .SelectedIndex = -1
            End With

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the lines already saved for the journal. SALES and CLOSING come back as empty text
    ''' because they are not stored. AMOUNT is worked out in SQL as rate × qty plus GST percent of
    ''' that: with billRate 50, qty 10 and GST 12 it is 500 + 60 = 560.
    ''' </summary>
    Private Sub frmFillPO_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Sets the basis before the Try block so that it always starts at index 0. In Fill Items,
        ' index 0 runs the PurchaseOrderListCurrent queries and any other index runs the full
        ' queries.
        cboBasis.SelectedIndex = 0
        Try
            dgvPurchaseOrder.DataSource = openQuery("SELECT nm,billRate,'' as SALES,'' AS CLOSING,qty AS [ORDER],freeqty,GST,((billRate*qty)+(billRate*qty*GST*0.01)) AS AMOUNT,remarks,itemID from PurchaseOrderDetails WHERE journalGUID = " & ToSave(_myJournalGUID.ToString) & " ORDER BY hID", eConnString.BussinessOrData, -100)
            ' Width 0 hides the itemID column, but Save still reads it as cell 9 to get the ItemID
            ' it inserts.
            With dgvPurchaseOrder.ColDisplay
                .CaptionList = "Item, Rate, Sale, Stock, Order,Free,GST,Amount,Remarks,itemID"
                .WidthList = "270,90,80,80,80,50,50,100,200,0"
            End With
            dgvPurchaseOrder.Font = New Font(dgvPurchaseOrder.Font.FontFamily, 12)

            dgvPurchaseOrder.ColHeades.HeadersHeight = 30
            ' The column positions are fixed: 0 Item, 1 Rate, 2 Sale, 3 Stock, 4 Order, 5 Free, 6
            ' GST, 7 Amount, 8 Remarks, 9 itemID. Calculate and Save read cells by these indexes,
            ' so every query that feeds this grid must keep this column order.
            dgvPurchaseOrder.Columns(1).DefaultCellStyle.Format = "n2"
            dgvPurchaseOrder.Columns(2).DefaultCellStyle.Format = "n0"
            dgvPurchaseOrder.Columns(3).DefaultCellStyle.Format = "n0"
            dgvPurchaseOrder.Columns(4).DefaultCellStyle.Format = "n0"
            dgvPurchaseOrder.Columns(5).DefaultCellStyle.Format = "n0"
            dgvPurchaseOrder.Columns(6).DefaultCellStyle.Format = "n1"
            dgvPurchaseOrder.Columns(7).DefaultCellStyle.Format = "n2"
            dgvPurchaseOrder.Columns(8).DefaultCellStyle.BackColor = Color.White
            dgvPurchaseOrder.Columns(8).DefaultCellStyle.ForeColor = Color.Black

            ' Leaves Order (4), Free (5) and Remarks (8) open for typing. Column 9 is not locked,
            ' but it is hidden.
            dgvPurchaseOrder.Columns(0).ReadOnly = True
            dgvPurchaseOrder.Columns(1).ReadOnly = True
            dgvPurchaseOrder.Columns(2).ReadOnly = True
            dgvPurchaseOrder.Columns(3).ReadOnly = True
            dgvPurchaseOrder.Columns(6).ReadOnly = True
            dgvPurchaseOrder.Columns(7).ReadOnly = True
            dgvPurchaseOrder.Columns(8).ReadOnly = False
            ' Saved lines can only be viewed until Fill Items loads new candidates and enables the
            ' grid again.
            dgvPurchaseOrder.Enabled = False
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' First clears the history grid through DesignPurchase, then fills the order grid in one of
    ''' two modes chosen by chkFullItem. Both modes discard whatever was in the grid, including
    ''' saved lines that have not been reloaded.
    ''' </summary>
    Private Sub btnFillItems_Click(sender As Object, e As EventArgs) Handles btnFillItems.Click
        Call DesignPurchase()
        If chkFullItem.Checked = False Then

            Try
                Dim dtt As DateTime = _myJournalDate
                ' A Days value that is not a whole number throws here. The Catch below then shows
                ' the error and the grid keeps its previous contents.
                Dim bdays As Integer = Integer.Parse(txtDays.Text)
                ' With 30 days, edt is 30 days before the journal date, and BETWEEN includes both
                ' ends. Passing each date through ToLongDateString and back with CDate drops the
                ' time of day, so both bounds fall at midnight.
                Dim edt As DateTime = dtt.AddDays(-1 * bdays)
                Dim LastDbname As String = ""
                ' The previous-year database is looked up only when a previous-year connection
                ' string is configured. Otherwise LastDbname stays empty.
                If Len(oOPTION1.ConnPreviousYear.Trim) > 0 Then LastDbname = CStr(DataMaster.oSQL.Run.GetValue("SELECT co_code1 FROM PreviousCompany"))
                ' A three-character code such as "abc" becomes "hisababc", which is eight
                ' characters. The full-basis queries below run only when the name has exactly
                ' eight characters. With any other length the grid keeps its old data, but the
                ' column setup still runs over it.
                If Len(LastDbname.Trim) = 3 Then LastDbname = "hisab" & LTrim(RTrim(LastDbname))
                ' When a manufacturer is chosen, the fill queries add an mfgID filter. Otherwise
                ' they cover every manufacturer for the vendor.
                If cboMFG.SelectedIndex >= 0 Then
                    If cboBasis.SelectedIndex = 0 Then
                        ' Current basis for one manufacturer: one row per item of the vendor.
                        ' SalesLedger has a single row per item, so AVG over the grouped join
                        ' returns that item's summed SignedSaleQty, and multiplying by -1 turns a
                        ' sum of -40 into a displayed 40. Rate, sales and closing come back as
                        ' formatted text. Order, free, amount and remarks start as empty strings
                        ' for the user to fill.
                        dgvPurchaseOrder.DataSource = openQuery("SELECT dbo.PurchaseOrderListCurrent.nm, format(AVG(dbo.PurchaseOrderListCurrent.Rate), 'N2') AS RATE, format(AVG(SalesLedger.STOCK) * - 1, 'N0') AS SALES, format(MAX(dbo.PurchaseOrderListCurrent.Stock), 'N0')
                                            AS CLOSING, '' AS [ORDER],'' AS freeqty,dbo.ItemsList.TaxPercent as GST,'' AS amount, '' AS remarks,dbo.PurchaseOrderListCurrent.itemid
                                            FROM dbo.PurchaseOrderListCurrent LEFT OUTER JOIN
                                            dbo.ItemsList ON  dbo.PurchaseOrderListCurrent.itemid=dbo.ItemsList.hid LEFT OUTER JOIN
                                            (SELECT ItemID, SUM(SignedSaleQty) AS STOCK
                                            FROM dbo.StockSaleByManufacturer
                                            WHERE (journal_dt BETWEEN " & ToSaveSql(CDate(edt.ToLongDateString)) & " AND " & ToSaveSql(CDate(dtt.ToLongDateString)) & ") AND (drParty = 'Sales Accounts')
                                            GROUP BY ItemID) AS SalesLedger ON dbo.PurchaseOrderListCurrent.itemid = SalesLedger.ItemID
                                            WHERE dbo.PurchaseOrderListCurrent.mfgID = " & cboMFG.SelectedValue.ToString & " GROUP BY dbo.PurchaseOrderListCurrent.nm, dbo.PurchaseOrderListCurrent.itemid,dbo.ItemsList.TaxPercent, dbo.PurchaseOrderListCurrent.VendorID 
                                            HAVING (dbo.PurchaseOrderListCurrent.VendorID = " & _myVendorID.ToString & ")
                                            ORDER BY dbo.PurchaseOrderListCurrent.nm", -100)
                    Else
                        ' Full basis: vendor–item pairs come from last year's CurrentItemTran
                        ' credit accounts united with ItemSupplier. The rate is the larger of the
                        ' average purchase rate for this year and for last year, and stock comes
                        ' from ItemStock. Sales and the vendor filter work as in the current-basis
                        ' query.
                        If Len(LastDbname.Trim) = 8 Then
                            dgvPurchaseOrder.DataSource = openQuery("SELECT PurchaseOrderListFull.nm, format(AVG(PurchaseOrderListFull.Rate), 'N2') AS RATE, format(AVG(SalesLedger.STOCK) * - 1, 'N0') AS SALES, format(MAX(PurchaseOrderListFull.Stock), 'N0')
                                            AS CLOSING, '' AS [ORDER],'' AS freeqty, dbo.ItemsList.TaxPercent as GST,'' AS amount, '' AS remarks,PurchaseOrderListFull.itemid
                                            FROM (SELECT ItemSupplierFull.ItemID, dbo.ItemStock.SignedSaleQty AS Stock, 
                                            dbo.items.nm, ItemSupplierFull.VendorID, PurchaseRates.AvgPurchaseRt AS rate,
                                            dbo.items.mfgID
                                            FROM (SELECT  a.CrAccID as VendorID,a.ItemID
                                            FROM (SELECT CrAccID, itemid, MAX(prate) AS Rate
                                            FROM " & LastDbname & ".dbo.CurrentItemTran
                                            WHERE CrAccID is not null and CrAccID>0
                                            GROUP BY itemid, CrAccID) as a
                                            UNION
                                            SELECT hID AS VendorID, itemid
                                            FROM ItemSupplier) as ItemSupplierFull INNER JOIN
                                            dbo.items ON ItemSupplierFull.itemid = dbo.items.hID LEFT OUTER JOIN
                                            (SELECT itemid,MAX(AvgPurchaseRt) as AvgPurchaseRt
                                            from 
                                            (SELECT dbo.ItemTran.ItemID,AVG(dbo.ItemTran.prate) AS AvgPurchaseRt
                                            FROM dbo.ItemTran
                                            GROUP BY dbo.ItemTran.ItemID
                                            union
                                            SELECT CurrentItemTran.ItemID,AVG(CurrentItemTran.prate) AS AvgPurchaseRt
                                            FROM " & LastDbname & ".dbo.CurrentItemTran
                                            GROUP BY CurrentItemTran.ItemID) as b
                                            group by ItemID) as PurchaseRates ON dbo.items.hID = PurchaseRates.ItemID LEFT OUTER JOIN
                                            dbo.ItemStock ON ItemSupplierFull.itemid = dbo.ItemStock.ItemID) 
                                            as PurchaseOrderListFull LEFT OUTER JOIN
                                            dbo.ItemsList ON  PurchaseOrderListFull.itemid=dbo.ItemsList.Hid LEFT OUTER JOIN
                                            (SELECT ItemID, SUM(SignedSaleQty) AS STOCK
                                            FROM dbo.StockSaleByManufacturer
                                            WHERE (journal_dt BETWEEN " & ToSaveSql(CDate(edt.ToLongDateString)) & " AND " & ToSaveSql(CDate(dtt.ToLongDateString)) & ") AND (drParty = 'Sales Accounts')
                                            GROUP BY ItemID) AS SalesLedger ON PurchaseOrderListFull.itemid = SalesLedger.ItemID
                                            WHERE PurchaseOrderListFull.mfgID = " & cboMFG.SelectedValue.ToString & " Group BY PurchaseOrderListFull.nm, PurchaseOrderListFull.itemid,dbo.ItemsList.TaxPercent,PurchaseOrderListFull.VendorID
                                            HAVING (PurchaseOrderListFull.VendorID = " & _myVendorID.ToString & ")
                                            ORDER BY PurchaseOrderListFull.nm", -100)
                        End If
                    End If
                    ' Captions, formats and read-only flags are applied again after binding,
                    ' because they belong to the columns of the newly bound table.
                    With dgvPurchaseOrder.ColDisplay
                        .CaptionList = "Item, Rate, Sale, Stock, Order,Free,GST,Amount,Remarks,itemID"
                        .WidthList = "270,90,80,80,80,50,50,100,200,0"
                    End With
                    dgvPurchaseOrder.Font = New Font(dgvPurchaseOrder.Font.FontFamily, 12)

                    dgvPurchaseOrder.ColHeades.HeadersHeight = 30
                    dgvPurchaseOrder.Columns(1).DefaultCellStyle.Format = "n2"
                    dgvPurchaseOrder.Columns(2).DefaultCellStyle.Format = "n0"
                    dgvPurchaseOrder.Columns(3).DefaultCellStyle.Format = "n0"
                    dgvPurchaseOrder.Columns(4).DefaultCellStyle.Format = "n0"
                    dgvPurchaseOrder.Columns(5).DefaultCellStyle.Format = "n0"
                    dgvPurchaseOrder.Columns(6).DefaultCellStyle.Format = "n1"
                    dgvPurchaseOrder.Columns(7).DefaultCellStyle.Format = "n2"
                    dgvPurchaseOrder.Columns(8).DefaultCellStyle.BackColor = Color.White
                    dgvPurchaseOrder.Columns(8).DefaultCellStyle.ForeColor = Color.Black

                    dgvPurchaseOrder.Columns(0).ReadOnly = True
                    dgvPurchaseOrder.Columns(1).ReadOnly = True
                    dgvPurchaseOrder.Columns(2).ReadOnly = True
                    dgvPurchaseOrder.Columns(3).ReadOnly = True
                    dgvPurchaseOrder.Columns(6).ReadOnly = True
                    dgvPurchaseOrder.Columns(7).ReadOnly = True
                    dgvPurchaseOrder.Columns(8).ReadOnly = False
                Else
                    If cboBasis.SelectedIndex = 0 Then
                        ' Same as the current-basis query above, but without the mfgID filter, so
                        ' every manufacturer's items for the vendor are listed.
                        dgvPurchaseOrder.DataSource = openQuery("SELECT dbo.PurchaseOrderListCurrent.nm, format(AVG(dbo.PurchaseOrderListCurrent.Rate), 'N2') AS RATE, format(AVG(SalesLedger.STOCK) * - 1, 'N0') AS SALES, format(MAX(dbo.PurchaseOrderListCurrent.Stock), 'N0') " _
                                & " AS CLOSING, '' AS [ORDER],'' AS freeqty, dbo.ItemsList.TaxPercent as GST,'' AS amount, '' AS remarks,dbo.PurchaseOrderListCurrent.itemid" _
                                & " FROM            dbo.PurchaseOrderListCurrent LEFT OUTER JOIN " _
                                & " dbo.ItemsList ON  dbo.PurchaseOrderListCurrent.itemid=dbo.ItemsList.hid LEFT OUTER JOIN" _
                                & " (SELECT ItemID, SUM(SignedSaleQty) AS STOCK " _
                                & " FROM dbo.StockSaleByManufacturer  " _
                                & " WHERE (journal_dt BETWEEN " & ToSaveSql(CDate(edt.ToLongDateString)) & " AND " & ToSaveSql(CDate(dtt.ToLongDateString)) & ") AND (drParty = 'Sales Accounts') " _
                                & " GROUP BY ItemID) AS SalesLedger ON dbo.PurchaseOrderListCurrent.itemid = SalesLedger.ItemID " _
                                & " GROUP BY dbo.PurchaseOrderListCurrent.nm, dbo.PurchaseOrderListCurrent.itemid,dbo.ItemsList.TaxPercent,dbo.PurchaseOrderListCurrent.VendorID " _
                                & " HAVING        (dbo.PurchaseOrderListCurrent.VendorID = " & _myVendorID.ToString & ")ORDER BY dbo.PurchaseOrderListCurrent.nm", eConnString.BussinessOrData, -100)
                    Else
                        ' Same shape as the full-basis query with a manufacturer, but the vendor
                        ' filter is also pushed into both previous-year subqueries and into
                        ' ItemSupplier. The grid is unbound first.
                        If Len(LastDbname.Trim) = 8 Then
                            dgvPurchaseOrder.DataSource = Nothing
                            dgvPurchaseOrder.DataSource = openQuery("SELECT PurchaseOrderListFull.nm, format(AVG(PurchaseOrderListFull.Rate), 'N2') AS RATE, format(AVG(SalesLedger.STOCK) * - 1, 'N0') AS SALES, format(MAX(PurchaseOrderListFull.Stock), 'N0')
                                            AS CLOSING, '' AS [ORDER],'' AS freeqty, dbo.ItemsList.TaxPercent as GST,'' AS amount, '' AS remarks,PurchaseOrderListFull.itemid
                                            FROM (SELECT ItemSupplierFull.ItemID, dbo.ItemStock.SignedSaleQty AS Stock, 
                                            dbo.items.nm, ItemSupplierFull.VendorID, PurchaseRates.AvgPurchaseRt AS rate,
                                            dbo.items.mfgID
                                            FROM (SELECT  a.CrAccID as VendorID,a.ItemID
                                            FROM (SELECT CrAccID, itemid, MAX(prate) AS Rate
                                            FROM " & LastDbname & ".dbo.CurrentItemTran
                                            WHERE CrAccID = " & _myVendorID.ToString & " 
                                            Group BY itemid, CrAccID) as a
                                            UNION
                                            SELECT hID AS VendorID, itemid
                                            FROM ItemSupplier where hID = " & _myVendorID.ToString & ") as ItemSupplierFull INNER JOIN
                                            dbo.items ON ItemSupplierFull.itemid = dbo.items.hID LEFT OUTER JOIN
                                            (SELECT itemid,MAX(AvgPurchaseRt) as AvgPurchaseRt
                                            from 
                                            (SELECT dbo.ItemTran.ItemID,AVG(dbo.ItemTran.prate) AS AvgPurchaseRt
                                            FROM dbo.ItemTran
                                            GROUP BY dbo.ItemTran.ItemID
                                            union
                                            SELECT CurrentItemTran.ItemID,AVG(CurrentItemTran.prate) AS AvgPurchaseRt
                                            FROM " & LastDbname & ".dbo.CurrentItemTran WHERE CrAccID = " & _myVendorID.ToString & " 
                                            GROUP BY CurrentItemTran.ItemID) as b
                                            group by ItemID) as PurchaseRates ON dbo.items.hID = PurchaseRates.ItemID LEFT OUTER JOIN
                                            dbo.ItemStock ON ItemSupplierFull.itemid = dbo.ItemStock.ItemID) 
                                            as PurchaseOrderListFull LEFT OUTER JOIN
                                            dbo.ItemsList ON  PurchaseOrderListFull.itemid=dbo.ItemsList.Hid LEFT OUTER JOIN
                                            (SELECT ItemID, SUM(SignedSaleQty) AS STOCK
                                            FROM dbo.StockSaleByManufacturer
                                            WHERE (journal_dt BETWEEN " & ToSaveSql(CDate(edt.ToLongDateString)) & " AND " & ToSaveSql(CDate(dtt.ToLongDateString)) & ") AND (drParty = 'Sales Accounts')
                                            GROUP BY ItemID) AS SalesLedger ON PurchaseOrderListFull.itemid = SalesLedger.ItemID
                                            Group BY PurchaseOrderListFull.nm, PurchaseOrderListFull.itemid,dbo.ItemsList.TaxPercent,PurchaseOrderListFull.VendorID
                                            HAVING (PurchaseOrderListFull.VendorID = " & _myVendorID.ToString & ")
                                            ORDER BY PurchaseOrderListFull.nm", -100)
                        End If
                    End If
                    With dgvPurchaseOrder.ColDisplay
                        .CaptionList = "Item, Rate, Sale, Stock, Order,Free, GST,Amount,Remarks,ItemID"
                        .WidthList = "270,90,80,80,80,50,50,100,200,0"
                    End With

                    dgvPurchaseOrder.Font = New Font(dgvPurchaseOrder.Font.FontFamily, 12)

                    dgvPurchaseOrder.ColHeades.HeadersHeight = 30
                    dgvPurchaseOrder.Columns(1).DefaultCellStyle.Format = "n2"
                    dgvPurchaseOrder.Columns(2).DefaultCellStyle.Format = "n0"
                    dgvPurchaseOrder.Columns(3).DefaultCellStyle.Format = "n0"
                    dgvPurchaseOrder.Columns(4).DefaultCellStyle.Format = "n0"
                    dgvPurchaseOrder.Columns(5).DefaultCellStyle.Format = "n0"
                    dgvPurchaseOrder.Columns(6).DefaultCellStyle.Format = "n1"
                    dgvPurchaseOrder.Columns(7).DefaultCellStyle.Format = "n2"
                    dgvPurchaseOrder.Columns(8).DefaultCellStyle.BackColor = Color.White
                    dgvPurchaseOrder.Columns(8).DefaultCellStyle.ForeColor = Color.Black

                    dgvPurchaseOrder.Columns(0).ReadOnly = True
                    dgvPurchaseOrder.Columns(1).ReadOnly = True
                    dgvPurchaseOrder.Columns(2).ReadOnly = True
                    dgvPurchaseOrder.Columns(3).ReadOnly = True
                    dgvPurchaseOrder.Columns(6).ReadOnly = True
                    dgvPurchaseOrder.Columns(7).ReadOnly = True
                    dgvPurchaseOrder.Columns(8).ReadOnly = False
                End If
                ' Reached only when no exception was thrown, so a failed fill leaves the grid in
                ' whatever enabled state it already had.
                dgvPurchaseOrder.Enabled = True
            Catch ex As Exception
                clsCommon.ShowError(ex)
            End Try

        End If
        ' Full-item mode: a modal picker, given the vendor, returns a choice. Its result is read
        ' after Dispose, so only what myChoice holds at that point is used.
        If chkFullItem.Checked = True Then
            Dim strItem As String = ""
            Dim mfgChoice As New frmMFG_MultiListBySupplier
            mfgChoice.mySupplierID = _myVendorID
            mfgChoice.ShowDialog()
            mfgChoice.Dispose()
            strItem = mfgChoice.myChoice
            Dim dtt As DateTime = _myJournalDate
            Dim bdays As Integer = Integer.Parse(txtDays.Text)
            Dim edt As DateTime = dtt.AddDays(-1 * bdays)
            dgvPurchaseOrder.DataSource = Nothing
            ' When nothing was picked, the query lists every item whose manufacturer
            ' SupplierWiseMfg links to the vendor.
            If strItem = "" Then
                ' The rate comes from PurchaseRates as an unformatted number rather than as text.
                ' Closing stock sums ItemLedger entries that are not memos and are valid, up to
                ' the journal date. Sales use the same day window and sign flip as the other
                ' queries.
                dgvPurchaseOrder.DataSource = openQuery("select ItemsList.nm,PurchaseRates.AvgPurchaseRt ,format(SalesLedger.sales * - 1, 'N0') AS SALES,format(StockLedger.Stock, 'N0') as CLOSING,'' AS [ORDER],'' AS freeqty,dbo.ItemsList.TaxPercent as GST,
                                        '' AS amount, '' AS remarks,ItemsList.hID as ItemID from ItemsList                                    
                                        LEFT JOIN 
                                        PurchaseRates on ItemsList.hID=PurchaseRates.ItemID
                                        LEFT JOIN 
                                        (SELECT ItemID, SUM(SignedSaleQty) AS sales FROM dbo.StockSaleByManufacturer 
                                        WHERE journal_dt BETWEEN " & ToSaveSql(CDate(edt.ToLongDateString)) & " AND " & ToSaveSql(CDate(dtt.ToLongDateString)) & " AND drParty = 'Sales Accounts'
                                        GROUP BY ItemID) AS SalesLedger
                                        on SalesLedger.ItemID=ItemsList.hID
                                        LEFT JOIN 
                                        (select ItemID,sum(SignedSaleQty) as stock from ItemLedger
                                        WHERE is_memo=0 and isvalid=1 and journal_dt <= " & ToSaveSql(CDate(dtt.ToLongDateString)) & " GROUP BY ItemID) AS StockLedger
                                        on StockLedger.ItemID=ItemsList.hID
                                        where ItemsList.mfgID in (select MfgID from SupplierWiseMfg where vendorID=" & _myVendorID.ToString & ")", -100)

            Else
                ' myChoice is appended verbatim after the last join, so it must be SQL that can
                ' follow it, such as a WHERE clause. Here no SupplierWiseMfg filter is added.
                dgvPurchaseOrder.DataSource = openQuery("select ItemsList.nm,PurchaseRates.AvgPurchaseRt ,format(SalesLedger.sales * - 1, 'N0') AS SALES,format(StockLedger.Stock, 'N0') as CLOSING,'' AS [ORDER],'' AS freeqty,dbo.ItemsList.TaxPercent as GST,
                                    '' AS amount, '' AS remarks,ItemsList.hID as ItemID from ItemsList                                    
                                    LEFT JOIN 
                                    PurchaseRates on ItemsList.hID=PurchaseRates.ItemID
                                    LEFT JOIN 
                                    (SELECT ItemID, SUM(SignedSaleQty) AS sales FROM dbo.StockSaleByManufacturer 
                                    WHERE journal_dt BETWEEN " & ToSaveSql(CDate(edt.ToLongDateString)) & " AND " & ToSaveSql(CDate(dtt.ToLongDateString)) & " AND drParty = 'Sales Accounts'
                                    GROUP BY ItemID) AS SalesLedger
                                    on SalesLedger.ItemID=ItemsList.hID
                                    LEFT JOIN 
                                    (select ItemID,sum(SignedSaleQty) as stock from ItemLedger
                                    WHERE is_memo=0 and isvalid=1 and journal_dt <= " & ToSaveSql(CDate(dtt.ToLongDateString)) & " GROUP BY ItemID) AS StockLedger
                                    on StockLedger.ItemID=ItemsList.hID " & strItem, -100)

            End If

            With dgvPurchaseOrder.ColDisplay
                .CaptionList = "Item, Rate, Sale, Stock, Order,Free, GST,Amount,Remarks,ItemID"
                .WidthList = "270,90,80,80,80,50,50,100,200,0"
            End With

            dgvPurchaseOrder.Font = New Font(dgvPurchaseOrder.Font.FontFamily, 12)

            dgvPurchaseOrder.ColHeades.HeadersHeight = 30
            dgvPurchaseOrder.Columns(1).DefaultCellStyle.Format = "n2"
            dgvPurchaseOrder.Columns(2).DefaultCellStyle.Format = "n0"
            dgvPurchaseOrder.Columns(3).DefaultCellStyle.Format = "n0"
            dgvPurchaseOrder.Columns(4).DefaultCellStyle.Format = "n0"
            dgvPurchaseOrder.Columns(5).DefaultCellStyle.Format = "n0"
            dgvPurchaseOrder.Columns(6).DefaultCellStyle.Format = "n1"
            dgvPurchaseOrder.Columns(7).DefaultCellStyle.Format = "n2"
            dgvPurchaseOrder.Columns(8).DefaultCellStyle.BackColor = Color.White
            dgvPurchaseOrder.Columns(8).DefaultCellStyle.ForeColor = Color.Black

            dgvPurchaseOrder.Columns(0).ReadOnly = True
            dgvPurchaseOrder.Columns(1).ReadOnly = True
            dgvPurchaseOrder.Columns(2).ReadOnly = True
            dgvPurchaseOrder.Columns(3).ReadOnly = True
            dgvPurchaseOrder.Columns(6).ReadOnly = True
            dgvPurchaseOrder.Columns(7).ReadOnly = True
            dgvPurchaseOrder.Columns(8).ReadOnly = False
            ' Enables editing only after the column setup, so the user never types into a grid
            ' whose lock flags are not yet set.
            dgvPurchaseOrder.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' tot starts at zero, because Nothing for a Decimal is 0. Each remaining row with both Order
    ''' and Rate gets Amount = order × rate + order × rate × GST × 0.01; with order 10, rate 50 and
    ''' GST 12 that is 500 + 60 = 560. The amount is written into cell 7 and added to the gross
    ''' total.
    ''' </summary>
    Private Sub btnCalculate_Click(sender As Object, e As EventArgs) Handles btnCalculate.Click
        Try
            Dim x As Integer
            Dim tot As Decimal = Nothing
            Dim myorderqty As String = ""

            ' Walks backwards because each drop shifts every later row down by one. Rows with a
            ' blank Order cell are dropped from the grid's table before totalling.
            For x = dgvPurchaseOrder.Rows.Count() - 1 To 0 Step -1
                ' A DBNull order gives an empty string from ToString, so rows whose order was
                ' never entered are also dropped. Deleting through the DataRowView takes the row
                ' out of the bound table's view.
                myorderqty = dgvPurchaseOrder.Rows(x).Cells(4).Value.ToString()
                If Len(myorderqty) = 0 Then
                    CType(dgvPurchaseOrder.Rows(x).DataBoundItem, DataRowView).Delete()
                End If
            Next
            For mi = 0 To dgvPurchaseOrder.RowCount - 1
                If Len(dgvPurchaseOrder.Item(4, mi).Value) > 0 And Len(dgvPurchaseOrder.Item(1, mi).Value) > 0 Then
                    Try

                        ' If any of the values cannot be converted, for example a non-numeric
                        ' order, the empty Catch skips the row. Its amount is then neither updated
                        ' nor counted in the total.
                        dgvPurchaseOrder.Item(7, mi).Value = (CDec(dgvPurchaseOrder.Item(4, mi).Value) * CDec(dgvPurchaseOrder.Item(1, mi).Value)) + ((CDec(dgvPurchaseOrder.Item(4, mi).Value) * CDec(dgvPurchaseOrder.Item(1, mi).Value)) * CDec(dgvPurchaseOrder.Item(6, mi).Value) * 0.01)
                        tot += CDec(dgvPurchaseOrder.Item(7, mi).Value)
                    Catch ex As Exception

                    End Try
                End If
            Next
            ' Shows the gross total as a plain Decimal string without number formatting.
            txtGrossAmount.Text = tot.ToString
            dgvPurchaseOrder.Refresh()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Repeats Calculate's pruning and totalling, then replaces the stored lines. Every line for
    ''' the GUID is deleted, each qualifying grid row is inserted again, and the grid is reloaded in
    ''' its locked state.
    ''' </summary>
    Private Sub btnSaveDetails_Click(sender As Object, e As EventArgs) Handles btnSaveDetails.Click
        Try
            Dim x As Integer
            Dim tot As Decimal = Nothing
            Dim myorderqty As String = ""

            For x = dgvPurchaseOrder.Rows.Count() - 1 To 0 Step -1
                myorderqty = dgvPurchaseOrder.Rows(x).Cells(4).Value.ToString()
                If Len(myorderqty) = 0 Then
                    CType(dgvPurchaseOrder.Rows(x).DataBoundItem, DataRowView).Delete()
                End If
            Next
            For mi = 0 To dgvPurchaseOrder.RowCount - 1
                If Len(dgvPurchaseOrder.Item(4, mi).Value) > 0 And Len(dgvPurchaseOrder.Item(1, mi).Value) > 0 Then
                    Try

                        dgvPurchaseOrder.Item(7, mi).Value = (CDec(dgvPurchaseOrder.Item(4, mi).Value) * CDec(dgvPurchaseOrder.Item(1, mi).Value)) + ((CDec(dgvPurchaseOrder.Item(4, mi).Value) * CDec(dgvPurchaseOrder.Item(1, mi).Value)) * CDec(dgvPurchaseOrder.Item(6, mi).Value) * 0.01)
                        tot += CDec(dgvPurchaseOrder.Item(7, mi).Value)
                    Catch ex As Exception

                    End Try
                End If
            Next
            txtGrossAmount.Text = tot.ToString
            dgvPurchaseOrder.Refresh()


            ' The delete runs before the inserts so that saving twice does not duplicate lines.
            ' Each insert runs on its own afterwards, so a row whose insert fails is simply
            ' missing from the reloaded list.
            DataMaster.oSQL.Run.NonQuery("delete from PurchaseOrderDetails where journalGUID = " & ToSave(_myJournalGUID), eConnString.BussinessOrData, -100)
            If dgvPurchaseOrder.RowCount > 0 Then
                For x = 0 To dgvPurchaseOrder.RowCount - 1
                    If Len(dgvPurchaseOrder.Item(4, x).Value) > 0 And Len(dgvPurchaseOrder.Item(1, x).Value) > 0 Then
                        Try
                            ' Free and GST go through Val, so a blank Free cell is saved as 0. The
                            ' ItemID comes from hidden column 9 and the name from column 0.
                            Call InsertDetails(_myJournalID, _myJournalGUID, CInt(dgvPurchaseOrder.Item(9, x).Value), CStr(dgvPurchaseOrder.Item(0, x).Value), CDec(dgvPurchaseOrder.Item(4, x).Value), CDec(Val(dgvPurchaseOrder.Item(5, x).Value)), CDec(dgvPurchaseOrder.Item(1, x).Value), CStr(dgvPurchaseOrder.Item(8, x).Value), CDec(Val(dgvPurchaseOrder.Item(6, x).Value)))
                        Catch ex As Exception
                        End Try
                    End If
                Next
            End If
            ' This is the same query Load uses, so after saving, SALES and CLOSING show empty and
            ' Amount is computed again from the stored rate, qty and GST.
            dgvPurchaseOrder.DataSource = openQuery("SELECT nm,billRate,'' as SALES,'' AS CLOSING,qty AS [ORDER],freeqty,GST,((billRate*qty)+(billRate*qty*GST*0.01)) AS AMOUNT,remarks,itemID from PurchaseOrderDetails WHERE journalGUID = " & ToSave(_myJournalGUID.ToString) & " ORDER BY hID", eConnString.BussinessOrData, -100)
            dgvPurchaseOrder.Enabled = False
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sends one line to usp_InsertPurchaseOrderDetails as nine input parameters, appended to the
    ''' list that MkParam3Collection returns. After the call, entry 0 is read as a SqlBoolean
    ''' status, and when it is False the value of entry 2 is shown as a message. Any exception is
    ''' shown and not rethrown, so Save goes on to the next row.
    ''' </summary>
    Private Sub InsertDetails(JournalID As Integer, ByVal journalGUID As String, ByVal ItemID As Integer, ByVal nm As String, ByVal qty As Decimal, ByVal freeqty As Decimal, ByVal billrate As Decimal, ByVal remarks As String, ByVal GST As Decimal)
        Try
            Dim myParams As List(Of SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)

            Dim param1 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@JournalID", SqlDbType.Int, JournalID, ParameterDirection.Input)
            Dim param2 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, journalGUID, ParameterDirection.Input)
            Dim param3 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ItemID", SqlDbType.Int, ItemID, ParameterDirection.Input)
            Dim param4 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@nm", SqlDbType.NVarChar, nm, ParameterDirection.Input)
            Dim param5 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@qty", SqlDbType.Decimal, qty, ParameterDirection.Input)
            Dim param6 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@freeqty", SqlDbType.Decimal, freeqty, ParameterDirection.Input)
            Dim param7 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@billRate", SqlDbType.Decimal, billrate, ParameterDirection.Input)
            Dim param8 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@remarks", SqlDbType.Char, remarks, ParameterDirection.Input)
            Dim param9 As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@GST", SqlDbType.Decimal, GST, ParameterDirection.Input)

            myParams.Add(param1)
            myParams.Add(param2)
            myParams.Add(param3)
            myParams.Add(param4)
            myParams.Add(param5)
            myParams.Add(param6)
            myParams.Add(param7)
            myParams.Add(param8)
            myParams.Add(param9)
            DataMaster.oSQL.Paramertic.RunStored("usp_InsertPurchaseOrderDetails", eConnString.BussinessOrData, myParams, -100)
            Dim result = myParams(0).SqlValue
            If CType(result, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(myParams(2).Value.ToString)
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the history grid for the row just entered, but only while the order grid has more
    ''' than one row. It shows the item's six latest purchase entries (EntryType Purchase or null,
    ''' dr_side 1), newest date first and then batch descending.
    ''' </summary>
    Private Sub dgvPurchaseOrder_RowIndexChanged(e As DataGridViewCellEventArgs) Handles dgvPurchaseOrder.RowIndexChanged
        If dgvPurchaseOrder.Rows.Count > 1 Then
            ' Column 9 is the hidden itemID of the row entered. A row that Mono enters while it
            ' drops the row holds none, which reads as 0.
            Dim selItem As Integer = CInt(dgvPurchaseOrder.Rows(e.RowIndex).Cells(9).Value)
            DataGridView1.DataSource = openQuery("SELECT TOP 6 FORMAT(journal_dt,'dd/MM/yy') as journal_dt,voucher_id,RTRIM(Party) as Party,RTRIM(batch) as Batch,FORMAT(ExpDt,'MM/yy') AS ExpDt,format(mrpall,'N2') AS MRP,format(prate,'N2') AS PRATE,format(TradeRate,'N2'),format(idiscPercent,'N2') AS IDIS,format(TradeDiscPercent,'N2') AS TDIS,format(TotQty,'N1') AS QTY,format(LotPercent,'N2') AS LOT,LotPercentTxt, hID FROM CurrentItemTran WHERE (EntryType='Purchase' OR EntryType IS NULL) AND dr_side=1 " _
                                                 & " AND  ItemID = '" & selItem.ToString & "' " _
                                                 & " ORDER BY CONVERT(DATE, journal_dt) DESC,BATCH DESC", eConnString.BussinessOrData, -100)
        End If
    End Sub
    ''' <summary>
    ''' Binds the history grid to the purchase-history query with an empty item filter. This lets
    ''' its fourteen columns be captioned, sized and formatted before any item is chosen. The grid
    ''' is disabled, so history can only be viewed.
    ''' </summary>
    Private Sub DesignPurchase()
        DataGridView1.DataSource = openQuery("SELECT FORMAT(journal_dt,'dd/MM/yy') as journal_dt,voucher_id,RTRIM(Party) as Party,RTRIM(batch) as Batch,FORMAT(ExpDt,'MM/yy') AS ExpDt,format(mrpall,'N2') AS MRP,format(prate,'N2') AS PRATE,format(TradeRate,'N2'),format(idiscPercent,'N2') AS IDIS,format(TradeDiscPercent,'N2') AS TDIS,format(TotQty,'N1') AS QTY,format(LotPercent,'N2') AS LOT,LotPercentTxt, hID FROM CurrentItemTran WHERE (EntryType='Purchase' OR EntryType IS NULL) AND dr_side=1 " _
                                                 & " AND  ItemID = '' " _
                                                 & " ORDER BY CONVERT(DATE, journal_dt) DESC,BATCH DESC", eConnString.BussinessOrData, -100)
        With DataGridView1.ColDisplay
            ' Column 7 comes from format(TradeRate) with no alias, so "Trade" here is what gives
            ' it a header. Width 0 hides Batch, ExpDt and hID.
            .CaptionList = "Date, Bill, Party, Batch, ExpDt,MRP,PRATE,Trade,IDIS,TDIS,QTY,LOT,LotTxt,hID"
            .WidthList = "90,110,260,0,0,70,60,70,60,60,60,60,100,0"
        End With

        DataGridView1.Font = New Font(DataGridView1.Font.FontFamily, 12)

        DataGridView1.ColHeades.HeadersHeight = 30
        DataGridView1.Columns(5).DefaultCellStyle.Format = "n2"
        DataGridView1.Columns(6).DefaultCellStyle.Format = "n2"
        DataGridView1.Columns(7).DefaultCellStyle.Format = "n2"
        DataGridView1.Columns(8).DefaultCellStyle.Format = "n2"
        DataGridView1.Columns(9).DefaultCellStyle.Format = "n2"
        DataGridView1.Columns(10).DefaultCellStyle.Format = "n1"
        DataGridView1.Columns(11).DefaultCellStyle.Format = "n2"
        ' Highlights the purchase-rate column in yellow, the history value nearest to the Rate the
        ' user orders at.
        DataGridView1.Columns(6).DefaultCellStyle.BackColor = Color.Yellow

        DataGridView1.Columns(0).ReadOnly = True
        DataGridView1.Columns(1).ReadOnly = True
        DataGridView1.Columns(2).ReadOnly = True
        DataGridView1.Columns(3).ReadOnly = True
        DataGridView1.Columns(6).ReadOnly = True
        DataGridView1.Columns(7).ReadOnly = True
        DataGridView1.Columns(8).ReadOnly = True
        DataGridView1.Columns(9).ReadOnly = True
        DataGridView1.Columns(10).ReadOnly = True
        DataGridView1.Columns(11).ReadOnly = True
        DataGridView1.Columns(12).ReadOnly = True
        DataGridView1.Columns(13).ReadOnly = True
        DataGridView1.Enabled = False
    End Sub

    ''' <summary>
    ''' Covers clicks while the first row is current, including a grid with a single row, which the
    ''' RowIndexChanged handler skips. The item is read from the first selected row rather than from
    ''' CurrentRow.
    ''' </summary>
    Private Sub dgvPurchaseOrder_Click(sender As Object, e As EventArgs) Handles dgvPurchaseOrder.Click
        If dgvPurchaseOrder.CurrentRow.Index = 0 Then
            Dim selItem As Integer = CInt(dgvPurchaseOrder.SelectedRows(0).Cells(9).Value.ToString)
            DataGridView1.DataSource = openQuery("SELECT TOP 6 FORMAT(journal_dt,'dd/MM/yy') as journal_dt,voucher_id,RTRIM(Party) as Party,RTRIM(batch) as Batch,FORMAT(ExpDt,'MM/yy') AS ExpDt,format(mrpall,'N2') AS MRP,format(prate,'N2') AS PRATE,format(TradeRate,'N2'),format(idiscPercent,'N2') AS IDIS,format(TradeDiscPercent,'N2') AS TDIS,format(TotQty,'N1') AS QTY,format(LotPercent,'N2') AS LOT,LotPercentTxt, hID FROM CurrentItemTran WHERE (EntryType='Purchase' OR EntryType IS NULL) AND dr_side=1 " _
                                                 & " AND  ItemID = '" & selItem.ToString & "' " _
                                                 & " ORDER BY CONVERT(DATE, journal_dt) DESC,BATCH DESC", eConnString.BussinessOrData, -100)
        End If
    End Sub
End Class
End Namespace
