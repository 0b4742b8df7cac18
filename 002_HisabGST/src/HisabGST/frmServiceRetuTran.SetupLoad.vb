' Prepares a journal item-entry form. The caller sets the journal GUID, ID, customer and date
' through the properties. Load points the record navigator at that GUID's ItemTran rows. The DE
' handler sets up the combos, binds the entry controls to the obs, obs1, obsTotal and
' obsItranDetails binding sources, and fills the item and totals grids. Both handlers read
' _myHguid, and DE also reads _myJournalID, so these must be set before the form runs its
' handlers. After every mode change, the mode-change handler locks two fields and, when editing,
' remembers the current item.
Imports HisabSys
Imports HisabSys.DataMaster

Namespace HisabGST
Partial Public Class frmServiceRetuTran
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Journal GUID, used in the SQL text of Load's navigator filter and of the DE handler's
    ''' ItemLedger query.
    ''' </summary>
    Property myHguid() As String
        Get
            Return _myHguid
        End Get
        Set(ByVal value As String)
            _myHguid = value
        End Set
    End Property
    ''' <summary>
    ''' In this file, read only by the totals query in the DE handler.
    ''' </summary>
    Property myJournalID() As Integer
        Get
            Return _myJournalID
        End Get
        Set(ByVal value As Integer)
            _myJournalID = value
        End Set
    End Property
    Property myCustomerID() As Integer
        Get
            Return _myCustomerID
        End Get
        Set(ByVal value As Integer)
            _myCustomerID = value
        End Set
    End Property
    Property myJournalDate() As DateTime
        Get
            Return _myJournalDate
        End Get
        Set(ByVal value As DateTime)
            _myJournalDate = value
        End Set
    End Property

    ''' <summary>
    ''' Runs the one-time control setup. Any exception skips the rest of the setup steps and is
    ''' passed to HisabError.clsCommon.ShowError.
    ''' </summary>
    Private Sub frmServiceRetuTran_DE() Handles Me.DE
        Try
            Me.CancelButton = Me.btnExit
            With oAEM1
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, Me.btnAdd, Me.btnEdit, Me.btnDelete, Me.btnExit)

                .setTagInvert(Me.btnItem)
                .CancelByEsc = True
                .setTagInvert(Me.DataGridView1)
            End With

            With Me.cboPreGST
                ' The Yes/No list starts with nothing selected. Because the combo is bound later
                ' by SelectedIndex, the stored brforegst value is the item's position in
                ' oACC1.aYesNo.
                .Items.AddRange(oACC1.aYesNo)
                .SelectedIndex = -1
            End With

            With Me.cboTaxPercent
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' Active ListMaster rows of group 8, sorted by name. The combo shows nm but its
                ' SelectedValue is hID.
                .DataSource = oSQL.openQuery("select listvalue,nm,hID from ListMaster WHERE underGroupID=8 and is_inactive = 'False' ORDER BY nm", eConnString.BussinessOrData, -100)
                .SelectedIndex = -1
            End With

            ' Quantity boxes use the quantity precision option, and the rate boxes below use the
            ' amount precision option.
            txtQty.EntryNumber.DecimalLength = oOPTION1.DecimalQty
            txtTotQty.EntryNumber.DecimalLength = oOPTION1.DecimalQty

            txtBillRate.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
            txtTradeRate.EntryNumber.DecimalLength = oOPTION1.DecimalAmt

            ' Product name and sale unit come from obs1. The remaining line-item fields bind to
            ' obs, the current ItemTran row.
            Me.txtProductName.SetBind(Me.obs1, "nm", False)
            Me.txtBatch.SetBind(Me.obs, "batch", False)
            Me.txtQty.SetBind(Me.obs, "qty", False)
            Me.txtFree.SetBind(Me.obs, "freeqty", False)
            Me.txtTotQty.SetBind(Me.obs, "totqty", False)
            Me.dtExpDt.SetBind(Me.obs, "expdt", False)

            Me.txtBillRate.SetBind(Me.obs, "billRate", False)
            Me.txtIDiscPer.SetBind(Me.obs, "idiscPercent", False)

            Me.txtTDiscPer.SetBind(Me.obs, "TradeDiscPercent", False)


            Me.lblUnit.SetBind(Me.obs1, "SaleUnit", False)
            Me.TxtExtraDiscount.SetBind(Me.obs, "SplDiscAmt", False)
            Me.txtTradeRate.SetBind(Me.obs, "TradeRate", False)
            Me.txtTaxAmt.SetBind(Me.obs, "TaxAmt", False)
            Me.lblSaleUnit.SetBind(Me.obs1, "SaleUnit", False)
            Me.TxtTaxPercent.SetBind(Me.obs, "TaxPercent", False)
            Me.txtNetTradeRate.SetBind(Me.obs, "NetTradeRate", False)
            Me.txtNetRate.SetBind(Me.obs, "NetRate", False)
            Me.txtNetAmt.SetBind(Me.obs, "NetAmt", False)
            Me.txtPrate.SetBind(Me.obs, "prate", False)
            Me.txtGrossAmt.SetBind(Me.obs, "gross_amt", False)
            ' Binding on SelectedValue stores the chosen ListMaster hID in taxID, not the
            ' displayed name.
            Me.cboTaxPercent.SetBind(Me.obs, "taxID", "SelectedValue", False)
            Me.TxtTaxableAmt.SetBind(Me.obs, "TaxableAmt", False)
            Me.cboRemarks.SetBind(Me.obs, "remarks", "SelectedItem", False)
            Me.txtNccdPercent.SetBind(Me.obs, "NCCDPercent", False)
            Me.txtCessPercent.SetBind(Me.obs, "CessPercent", False)
            Me.txtTaxSuff.SetBind(Me.obs, "cst_rt", False)


            Me.txtCessAmt.SetBind(Me.obs, "CessAmt", False)
            Me.txtNccdAmt.SetBind(Me.obs, "NCCDAmt", False)


            ' Footer totals bind to obsTotal, which is filled from ItemTranGroupByJournalGUID
            ' below.
            Me.txtTotMRP.SetBind(Me.obsTotal, "TotMRP", False)
            Me.txtTotTrade.SetBind(Me.obsTotal, "TotTrade", False)
            Me.txtTotNet.SetBind(Me.obsTotal, "NetAmt", False)

            ' Invoice number, date and the pre-GST flag bind to obsItranDetails.
            Me.txtInvoiceNo.SetBind(Me.obsItranDetails, "PurchaseInvoice", False)
            Me.dtJournalDt.SetBind(Me.obsItranDetails, "PurchaseDate", False)
            Me.cboPreGST.SetBind(Me.obsItranDetails, "brforegst", "SelectedIndex", False)

            ' With rows in obs, the grid lists this GUID's ItemLedger lines and the totals for
            ' this journal ID. Otherwise both are loaded empty.
            If obs.Count > 0 Then
                Me.DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedger WHERE journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " ORDER BY HID", eConnString.BussinessOrData, -100)
                obsTotal.DataSource = oSQL.openQuery("SELECT JournalID,JournalGUID,TotNetTrade,TotMRP,TotTrade,NetAmt,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE JournalID = " & _myJournalID.ToString(), -100)
            Else
                ' WHERE 1 = 0 returns the column layout with no rows, so the column captions and
                ' formats below still apply.
                Me.DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedger WHERE 1 = 0 ", eConnString.BussinessOrData, -100)
                obsTotal.DataSource = oSQL.openQuery("SELECT JournalID,JournalGUID,TotNetTrade,TotMRP,TotTrade,NetAmt,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE 1 = 0", -100)
            End If

            With Me.DataGridView1
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = True
                .RowHeades.HeadersWidth = 50

            End With
            With DataGridView1.ColDisplay
                .CaptionList = "Item, Qty, Net Amt,hID"
                ' The last width of 0 hides the hID column while keeping it in the data source.
                .WidthList = "175,70,100,0"
            End With
            With DataGridView1.ColHeades
                .ApplyCustom = True
                With .FillColor
                    .FillColor = Color.Pink
                    .FillColorA = Color.DarkGreen
                    .FillColorB = Color.Yellow
                    .FillColorC = Color.Firebrick
                End With
            End With
            DataGridView1.Font = New Font(Me.DataGridView1.Font.FontFamily, 11)
            DataGridView1.ColHeades.HeadersHeight = 30
            ' Indexes follow the query's column order (nm, totQty, netAmt, hID), so 1 and 2 are
            ' quantity and net amount.
            DataGridView1.Columns(1).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(2).DefaultCellStyle.Format = "n2"
            DataGridView1.GoRowBottom()


            ' Loaded with no rows, only to fix its columns.
            Me.dgvPreviousSales.DataSource = oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,EDamt,LotPercent,LotPercentTxt FROM CurrentItemTran WHERE 1=0", eConnString.BussinessOrData, -100)

            With Me.dgvPreviousSales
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
            Me.dgvPreviousSales.Font = New Font(Me.DataGridView1.Font.FontFamily, 11)
            dgvPreviousSales.ColHeades.HeadersHeight = 20
            ' Columns 4 to 9 are mrpall, TradeRate, idiscPercent, TradeDiscPercent, EDamt and
            ' LotPercent. Reordering the SELECT list would shift these formats.
            dgvPreviousSales.Columns(4).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(5).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(6).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(7).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(8).DefaultCellStyle.Format = "n2"
            dgvPreviousSales.Columns(9).DefaultCellStyle.Format = "n2"

            ' Runs after all bindings and grids exist, so fillvalueOnNavigation can work on the
            ' configured controls.
            RecNavigator1.DeRefresh()
            fillvalueOnNavigation()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmServiceRetuTran_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            With Me.RecNavigator1

                .SetConnString()
                ' Restricts the navigator's parent table to rows whose journalGUID matches this
                ' form's GUID.
                .TableParent.Filter = "journalGUID =" & oLIB.Strings.ToSave(_myHguid)
                ' Links obs to ItemTran keyed by hID. This is the source the DE handler's
                ' obs.Count test and the line-item bindings read.
                .SetPARENT(Me.obs, "ItemTran", "hID")

            End With

            ' Panel3 starts disabled on every load.
            Me.Panel3.Enabled = False

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        Try

            ' Total quantity and product name are disabled again after each mode change.
            Me.txtTotQty.Enabled = False

            Me.txtProductName.Enabled = False
            ' Editing an existing row, not adding a new one.
            If oAEM1.editmode = True And oAEM1.addmode = False Then
                If obs1.Count > 0 Then
                    ' Keeps the item ID of the row being edited. A DBNull itemID would make CInt
                    ' throw, and the error would go to ShowError.
                    tmpItemID = CInt(obs.Current("itemID"))
                End If
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

End Class

End Namespace
