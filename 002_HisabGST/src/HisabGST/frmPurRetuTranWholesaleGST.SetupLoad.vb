' Prepares an item-transaction entry screen tied to one journal. Load points the record navigator
' at the ItemTran rows whose journalGUID matches myHguid and disables the entry panels. The DE
' handler enables buttons by user role, fills the tax and Yes/No lists, and binds the entry
' controls to four binding sources. It then loads the item grid and totals for the journal, moves
' to the last row, refreshes the navigator and shows the current record through
' fillvalueOnNavigation. myHguid and myJournalID must be set before the form loads, because both
' handlers build their queries from them.
Imports HisabSys
Imports HisabSys.Controls
Imports HisabSys.FillColorManager
Imports HisabSys.ColHeader
Imports HisabSys.RecMoveSet

Namespace HisabGST
Partial Public Class frmPurRetuTranWholesaleGST
    Inherits HisabSys.oFormBase

#Region "Treat as a mini module"

    ''' <summary>
    ''' Journal GUID, passed through ToSave and used both as the navigator filter and in the
    ''' ItemLedger grid query.
    ''' </summary>
    Public Property myHguid As String = ""
    ''' <summary>
    ''' Selects the totals row from ItemTranGroupByJournalGUID by JournalID, while the grid is
    ''' selected by GUID.
    ''' </summary>
    Public Property myJournalID As Integer = 0
    Public Property myVendorID As Integer = 0

#End Region

#Region "Form Handlers"

    Private Sub frmPurRetuTranWholesaleGST_DE() Handles Me.DE
        Try
            Me.CancelButton = btnExit
            With oAEM1
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                ' With CancelByEsc set, Esc cancels an add or edit in progress, and CancelButton
                ' makes Esc act on btnExit.
                .setTagInvert(btnItem) : .CancelByEsc = True
                .setTagInvert(DataGridView1)
            End With
            ' Add, edit and delete rights are taken from the Sales role flags.
            btnAdd.Enabled = LocalUsrRole.AddSales : btnEdit.Enabled = LocalUsrRole.EditSales : btnDelete.Enabled = LocalUsrRole.DeleteSales
            PanelPurchase.Visible = False : TxtConvertion.Enabled = False
            With cboTaxPercent
                ' Lists the active tax rates in ListMaster group 8, showing nm and storing hID.
                ' SelectedIndex -1 leaves the box blank until the taxID binding supplies a value.
                .DisplayMember = "nm" : .ValueMember = "hID" : .DataSource = oSQL.openQuery("select listvalue,nm,hID from ListMaster WHERE underGroupID=8 and is_inactive = 'False' ORDER BY nm", eConnString.BussinessOrData, -100) : .SelectedIndex = -1
            End With
            With cboPreGST
                ' Bound later through SelectedIndex, so brforegst stores the item's position in
                ' aYesNo, not its text.
                .Items.AddRange(oACC1.aYesNo) : .SelectedIndex = -1
            End With
            txtTotQty.EntryNumber.DecimalLength = oOPTION1.DecimalQty : txtBillRate.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
            ' obs1 supplies product fields such as name, unit and conversion ratio. obs supplies
            ' the line fields, obsTotal the journal totals and obsItranDetails the invoice number,
            ' date and pre-GST flag.
            txtProductName.SetBind(obs1, "nm", False) : txtBatch.SetBind(obs, "batch", False) : txtQty.SetBind(obs, "qty", False) : txtFree.SetBind(obs, "freeqty", False) : txtTotQty.SetBind(obs, "totqty", False) : dtExpDt.SetBind(obs, "expdt", False) : txtBillRate.SetBind(obs, "billRate", False)
            txtIDiscPer.SetBind(obs, "idiscPercent", False) : txtTDiscPer.SetBind(obs, "TradeDiscPercent", False) : lblUnit.SetBind(obs1, "SaleUnit", False) : TxtExtraDiscount.SetBind(obs, "SplDiscAmt", False) : txtTaxAmt.SetBind(obs, "TaxAmt", False)
            txtMrpAll.SetBind(obs, "mrpall", False) : txtGrossAmt.SetBind(obs, "gross_amt", False) : TxtTaxPercent.SetBind(obs, "TaxPercent", False) : TxtTaxableAmt.SetBind(obs, "TaxableAmt", False) : txtNetRate.SetBind(obs, "NetRate", False) : txtNetAmt.SetBind(obs, "NetAmt", False) : txtNetTradeRate.SetBind(obs, "NetTradeRate", False) : txtPrate.SetBind(obs, "prate", False)
            cboTaxPercent.SetBind(obs, "taxID", "SelectedValue", False) : txtMyBatch.SetBind(obs, "mybatch", False) : cboRemarks.SetBind(obs, "remarks", "SelectedItem", False) : txtNccdPercent.SetBind(obs, "NCCDPercent", False) : txtCessPercent.SetBind(obs, "CessPercent", False) : txtTaxSuff.SetBind(obs, "cst_rt", False) : txtCessAmt.SetBind(obs, "CessAmt", False) : txtNccdAmt.SetBind(obs, "NCCDAmt", False)
            txtTotMRP.SetBind(obsTotal, "TotMRP", False) : txtTotTrade.SetBind(obsTotal, "TotTrade", False) : txtTotNet.SetBind(obsTotal, "NetAmt", False)
            txtInvoiceNo.SetBind(obsItranDetails, "PurchaseInvoice", False) : dtJournalDt.SetBind(obsItranDetails, "PurchaseDate", False) : cboPreGST.SetBind(obsItranDetails, "brforegst", "SelectedIndex", False) : TxtConvertion.SetBind(obs1, "ConversionRatio", False)

            ' With no loaded rows, the WHERE 1 = 0 queries return empty tables that keep the same
            ' columns, so the grid layout and totals bindings still work.
            If obs.Count > 0 Then
                DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedger WHERE journalGUID = " & oLIB.Strings.ToSave(_myHguid) & " Order By hID", eConnString.BussinessOrData, -100)
                obsTotal.DataSource = oSQL.openQuery("SELECT JournalID,JournalGUID,TotNetTrade,TotMRP,TotTrade,NetAmt,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE JournalID = " & _myJournalID.ToString, -100)
            Else
                DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedger WHERE 1 = 0 ", eConnString.BussinessOrData, -100)
                obsTotal.DataSource = oSQL.openQuery("SELECT JournalID,JournalGUID,TotNetTrade,TotMRP,TotTrade,NetAmt,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE 1 = 0", -100)
            End If

            With DataGridView1
                .ScrollBars = ScrollBars.Vertical : .ReadOnly = True : .AlternatingRowOn = True : .RowHeades.RowNumbersOn = True : .RowHeades.HeadersWidth = 50
            End With
            With DataGridView1.ColDisplay
                ' A width of 0 hides hID while keeping it in the grid's data.
                .CaptionList = "Item, Qty, Net Amt,hID" : .WidthList = "175,70,100,0"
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
            DataGridView1.Font = New Font(DataGridView1.Font.FontFamily, 11)
            DataGridView1.ColHeades.HeadersHeight = 30
            ' Qty and Net Amt are shown with two decimals, whatever DecimalQty or DecimalAmt hold.
            DataGridView1.Columns(1).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(2).DefaultCellStyle.Format = "n2"
            ' The grid moves to the last row before the navigator refresh and the field fill, so
            ' the newest line shows first.
            DataGridView1.GoRowBottom()
            RecNavigator1.DeRefresh()
            fillvalueOnNavigation()
        Catch ex As Exception
            ' The error is shown but not rethrown, so any setup steps after the failing one do not
            ' run.
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub frmPurRetuTranWholesaleGST_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            With RecNavigator1
                .SetConnString()
                .TableParent.Filter = "journalGUID =" & oLIB.Strings.ToSave(_myHguid)

                ' Ties obs to ItemTran keyed by hID, and the parent filter above limits it to this
                ' journal's rows.
                .SetPARENT(obs, "ItemTran", "hID")
            End With

            ' The entry panels start disabled; no code here enables them.
            Panel1.Enabled = False : Panel3.Enabled = False
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
#End Region

End Class
End Namespace
