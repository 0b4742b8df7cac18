' Drives a wholesale sales-return entry form for one journal, identified by myHguid and
' myJournalID. The DE handler sets up the add/edit/mode controller and binds the fields to four
' binding sources: obs for the current item transaction, obs1 for item details, obsTotal for
' journal totals and obsItranDetails for the header. It then fills the item grid and totals, and
' prepares an empty previous-sales grid. Load filters the record navigator to the same journal
' GUID and attaches obs to ItemTran. Mode changes lock some fields and, in pure edit mode, capture
' the current item ID.
Imports HisabSys
Imports HisabSys.DataMaster

Namespace HisabGST
Partial Public Class frmSalesRetuTranWholesale
    Inherits HisabSys.oFormBase

    'THIS SIDE IS NON EDITABLE
    'thiS is the right side
    'Footer Side
    'tax

    Public Property myHguid As String = ""
    ''' <summary>
    ''' Filters the totals query, while the item grid is filtered by myHguid, so both must refer to
    ''' the same journal.
    ''' </summary>
    Public Property myJournalID As Integer = 0
    Public Property myCustomerID As Integer = 0
    ''' <summary>
    ''' Starts from the system's default date rather than today.
    ''' </summary>
    Public Property myJournalDate As Date = SystemData.Master.Default_dt

    ''' <summary>
    ''' Control setup must finish before fillvalueOnNavigation runs at the end, so the order of this
    ''' handler matters.
    ''' </summary>
    Private Sub frmSalesRetuTranWholesale_DE() Handles Me.DE
        Try
            Me.CancelButton = btnExit
            With oAEM1
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .setTagInvert(btnItem)
                .CancelByEsc = True
                .setTagInvert(DataGridView1)
            End With
            With cboPreGST
                .Items.AddRange(oACC1.aYesNo)
                ' Leaves the combo with no selection, so only the binding on cboPreGST sets its
                ' value.
                .SelectedIndex = -1
            End With

            With cboTaxPercent
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' Lists only active entries of group 8, shows nm and yields hID, which the taxID
                ' binding below stores as the tax.
                .DataSource = oSQL.openQuery("select listvalue,nm,hID from ListMaster WHERE underGroupID=8 and is_inactive = 'False' ORDER BY nm", eConnString.BussinessOrData, -100)
                .SelectedIndex = -1
            End With

            txtQty.EntryNumber.DecimalLength = oOPTION1.DecimalQty
            txtTotQty.EntryNumber.DecimalLength = oOPTION1.DecimalQty

            txtBillRate.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
            txtTradeRate.EntryNumber.DecimalLength = oOPTION1.DecimalAmt

            'binding should start before fillvalueOnNavigation()
            'grid bind
            'Detail Binding
            txtProductName.SetBind(obs1, "nm", False)
            txtBatch.SetBind(obs, "batch", False)
            txtQty.SetBind(obs, "qty", False)
            txtFree.SetBind(obs, "freeqty", False)
            txtTotQty.SetBind(obs, "totqty", False)
            dtExpDt.SetBind(obs, "expdt", False)

            txtBillRate.SetBind(obs, "billRate", False)
            txtIDiscPer.SetBind(obs, "idiscPercent", False)
            txtTDiscPer.SetBind(obs, "TradeDiscPercent", False)

            lblUnit.SetBind(obs1, "SaleUnit", False)

            TxtExtraDiscount.SetBind(obs, "SplDiscAmt", False)

            txtTradeRate.SetBind(obs, "TradeRate", False)
            txtTaxAmt.SetBind(obs, "TaxAmt", False)

            lblSaleUnit.SetBind(obs1, "SaleUnit", False)
            txtMrpAll.SetBind(obs, "mrpall", False)

            TxtTaxPercent.SetBind(obs, "TaxPercent", False)
            txtNetTradeRate.SetBind(obs, "NetTradeRate", False)
            txtNetRate.SetBind(obs, "NetRate", False)
            txtNetAmt.SetBind(obs, "NetAmt", False)
            txtPrate.SetBind(obs, "prate", False)
            txtGrossAmt.SetBind(obs, "gross_amt", False)

            ' Binds through SelectedValue, so taxID holds a ListMaster hID rather than a
            ' percentage.
            cboTaxPercent.SetBind(obs, "taxID", "SelectedValue", False)
            TxtTaxableAmt.SetBind(obs, "TaxableAmt", False)
            ' Binds through SelectedItem, so remarks stores the item object itself rather than an
            ' index.
            cboRemarks.SetBind(obs, "remarks", "SelectedItem", False)

            txtNccdPercent.SetBind(obs, "NCCDPercent", False)
            txtCessPercent.SetBind(obs, "CessPercent", False)

            txtTaxSuff.SetBind(obs, "cst_rt", False)
            txtCessAmt.SetBind(obs, "CessAmt", False)
            txtNccdAmt.SetBind(obs, "NCCDAmt", False)

            txtTotMRP.SetBind(obsTotal, "TotMRP", False)
            txtTotTrade.SetBind(obsTotal, "TotTrade", False)
            txtTotNet.SetBind(obsTotal, "NetAmt", False)

            'FromJournal TopPortion
            txtInvoiceNo.SetBind(obsItranDetails, "PurchaseInvoice", False)
            dtJournalDt.SetBind(obsItranDetails, "PurchaseDate", False)
            ' Binds through SelectedIndex, so brforegst stores a position in oACC1.aYesNo and
            ' depends on that array's order.
            cboPreGST.SetBind(obsItranDetails, "brforegst", "SelectedIndex", False)

            ''binding END

            'grid setup
            'LOAD GRID FROM ANOTHER QUERY
            If obs.Count > 0 Then
                ' Runs only when obs already holds rows; myHguid goes through ToSave before it is
                ' concatenated into the SQL text.
                DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedger WHERE journalGUID = " & HisabSys.oLIB.Strings.ToSave(myHguid) & " ORDER BY HID", eConnString.BussinessOrData, -100)
                obsTotal.DataSource = oSQL.openQuery("SELECT JournalID,JournalGUID,TotNetTrade,TotMRP,TotTrade,NetAmt,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE JournalID = " & myJournalID.ToString(), -100)
            Else
                ' WHERE 1 = 0 returns the column layout with no rows, so the captions, widths and
                ' formats below can still be applied.
                DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedger WHERE 1 = 0 ", eConnString.BussinessOrData, -100)
                obsTotal.DataSource = oSQL.openQuery("SELECT JournalID,JournalGUID,TotNetTrade,TotMRP,TotTrade,NetAmt,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE 1 = 0", -100)
            End If
            With DataGridView1
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = True
                .RowHeades.HeadersWidth = 50
            End With

            With DataGridView1.ColDisplay
                .CaptionList = "Item, Qty, Net Amt,hID"
                ' The widths match the four captions one to one; width 0 hides the hID key column.
                .WidthList = "175,70,100,0"
            End With

            With DataGridView1.ColHeades
                .ApplyCustom = True
                .FillColor.FillColor = Color.Pink
                .FillColor.FillColorA = Color.DarkGreen
                .FillColor.FillColorB = Color.Yellow
                .FillColor.FillColorC = Color.Firebrick

            End With
            DataGridView1.Font = New Font(DataGridView1.Font.FontFamily, 11)
            DataGridView1.ColHeades.HeadersHeight = 30
            ' Column indexes follow the query order: 1 is totQty and 2 is netAmt, both shown with
            ' two decimals.
            DataGridView1.Columns(1).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(2).DefaultCellStyle.Format = "n2"
            ' Moves to the last row, so the most recently added item is visible.
            DataGridView1.GoRowBottom()

            'side Part
            dgvPreviousSales.DataSource = oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,EDamt,LotPercent,LotPercentTxt FROM CurrentItemTran WHERE 1=0", eConnString.BussinessOrData, -100)
            With dgvPreviousSales
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = False
                .RowHeades.HeadersWidth = 20
            End With
            With dgvPreviousSales.ColDisplay
                .CaptionList = "Date,Bill,Party,Batch,MRP,Trade,I.Dis%,T.Dis%,EDamt,Lot%,Lot Ratio"
                .WidthList = "90,100,250,100,70,70,60,60,60,70,100"
            End With

            dgvPreviousSales.Font = New Font(DataGridView1.Font.FontFamily, 11)
            dgvPreviousSales.ColHeades.HeadersHeight = 20
            ' Indexes 4 to 9 map to mrpall, TradeRate, idiscPercent, TradeDiscPercent, EDamt and
            ' LotPercent; Date, Bill, Party, Batch and Lot Ratio keep their default format.
            dgvPreviousSales.Columns(4).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(5).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(6).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(7).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(8).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(9).DefaultCellStyle.Format = "n2"

            'END GRID


            RecNavigator1.DeRefresh()
            ' Runs after the navigator refresh, so it reads whatever row obs is positioned on.
            fillvalueOnNavigation()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmSalesRetuTranWholesale_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            With RecNavigator1
                .SetConnString()
                ' Limits the parent table to rows of this journal GUID before SetPARENT attaches
                ' obs.
                .TableParent.Filter = "journalGUID =" & HisabSys.oLIB.Strings.ToSave(myHguid)
                ' Ties obs to ItemTran keyed on hID; this is how obs gets the rows that DE tests
                ' with obs.Count.
                .SetPARENT(obs, "ItemTran", "hID")
            End With

            ' The panel starts disabled on load, whatever the mode.
            Me.Panel3.Enabled = False
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        Try

            ' These two fields are disabled after every mode change, including add mode.
            txtTotQty.Enabled = False
            txtProductName.Enabled = False


            ' True only in edit mode; add mode skips this block.
            If oAEM1.editmode = True And oAEM1.addmode = False Then
                If obs1.Count > 0 Then
                    ' Reads itemID from obs even though the guard checks obs1; a DBNull itemID
                    ' makes CInt throw, which the Catch reports through ShowError.
                    tmpItemID = CInt(obs.Current("itemID"))
                    ' MRP can't be changed when an existing line is edited.
                    txtMrpAll.Enabled = False
                End If
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
