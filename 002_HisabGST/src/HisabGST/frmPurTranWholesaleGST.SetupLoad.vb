' Drives the setup of a wholesale GST purchase line-entry form. On load, the record navigator is
' pointed at ItemTran rows filtered by the journal GUID and bound to obs. The DE handler then
' wires the buttons and fills the tax and bin combos from ListMaster. It binds line fields to obs
' and product fields to obs1, then fills the item grid with either the journal's saved lines or an
' empty column set. It relies on obs already holding the navigator's rows when it tests obs.Count.
' After every mode change, four fields are forced back to disabled.
Imports System.Drawing.Printing
Imports HisabSys
Imports HisabSys.AEM
Imports HisabSys.oLIB
Imports HisabSys.User

Namespace HisabGST
Partial Public Class frmPurTranWholesaleGST
    Inherits HisabSys.oFormBase




    ''' <summary>
    ''' GUID of the purchase journal being edited; it filters both the navigator's parent table and
    ''' the grid query, so it must be set before the form loads.
    ''' </summary>
    Property myHguid As String = ""

    Property myJournalID As Integer = 0
    Property myVendorID As Integer = 0


#Region "Form DEFAULT.xml and XML and Under def  Related Procedures"

    ''' <summary>
    ''' Runs on the DE event to set the add, edit, delete and exit buttons, lookup lists, bindings,
    ''' decimal places and the summary grid, then shows the values for the current record.
    ''' </summary>
    Private Sub frmPurTranWholesaleGST_DE() Handles Me.DE
        Try
            Me.CancelButton = Me.btnExit
            With Me.oAEM1
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, Me.btnAdd, Me.btnEdit, Me.btnDelete, Me.btnExit)
                .setTagInvert(Me.btnItem)
                .CancelByEsc = True
                .setTagInvert(Me.DataGridView1)
            End With
            With Me.cboTaxPercent
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' Lists only active ListMaster entries of this group, sorted by name;
                ' SelectedIndex -1 leaves the combo blank until the binding sets a value.
                .DataSource = DataMaster.oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=8 and is_inactive = 'False' ORDER BY nm")
                .SelectedIndex = -1
            End With
            With Me.CboBin
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = DataMaster.oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=4 and is_inactive = 'False' ORDER BY nm")
                .SelectedIndex = -1
            End With
            Me.txtTotQty.EntryNumber.DecimalLength = ModuleMain1.oOPTION1.DecimalQty
            Me.txtBillRate.EntryNumber.DecimalLength = ModuleMain1.oOPTION1.DecimalAmt
            Me.txtTradeRate.EntryNumber.DecimalLength = ModuleMain1.oOPTION1.DecimalAmt
            ' With screen option 2 the expiry date is hidden, and the batch box moves focus with a
            ' single Tab so entry does not stop on the hidden date.
            If ModuleMain1.oOPTION1.PurchaseDetailsScreen = 2 Then
                Me.lblExpDt.Visible = False
                Me.dtExpDt.Visible = False
                Me.txtBatch.NextKey = eNextByTab.Single
            End If
            Me.txtSaleQty.Enabled = False
            ' Product name, HSN and unit labels bind to obs1, while every quantity, rate, tax and
            ' amount field binds to the line record in obs.
            Me.txtProductName.SetBind(Me.obs1, "nm")
            Me.txtBatch.SetBind(Me.obs, "batch")
            Me.txtQty.SetBind(Me.obs, "qty")
            Me.txtFree.SetBind(Me.obs, "freeqty")
            Me.txtTotQty.SetBind(Me.obs, "totqty")
            Me.dtExpDt.SetBind(Me.obs, "expdt")
            Me.txtBillRate.SetBind(Me.obs, "billRate")
            Me.txtNccdPercent.SetBind(Me.obs, "NCCDPercent")
            Me.txtCessPercent.SetBind(Me.obs, "CessPercent")
            Me.txtIDiscPer.SetBind(Me.obs, "idiscPercent")
            Me.txtTDiscPer.SetBind(Me.obs, "TradeDiscPercent")
            Me.txtSplDiscAmt.SetBind(Me.obs, "SplDiscAmt")
            Me.txtTradeRate.SetBind(Me.obs, "TradeRate")
            Me.txtTaxAmt.SetBind(Me.obs, "TaxAmt")
            Me.txtMrpAll.SetBind(Me.obs, "mrpall")
            Me.TxtTaxPercent.SetBind(Me.obs, "TaxPercent")
            Me.txtPreviousRate.SetBind(Me.obs, "PrevRate")
            Me.txtNetRate.SetBind(Me.obs, "NetRate")

            Me.txtNetAmt.SetBind(Me.obs, "NetAmt")
            Me.txtPrate.SetBind(Me.obs, "prate")          'Parchase Rate
            Me.txtTaxSuff.SetBind(Me.obs, "cst_rt")
            Me.txtGrossAmt.SetBind(Me.obs, "gross_amt")
            ' The combos bind through SelectedValue, so BinID and taxID store the ListMaster hID
            ' rather than the displayed name.
            Me.CboBin.SetBind(Me.obs, "BinID", "SelectedValue")
            Me.cboTaxPercent.SetBind(Me.obs, "taxID", "SelectedValue")
            Me.TxtTaxableAmt.SetBind(Me.obs, "TaxableAmt")

            Me.txtHSN.SetBind(Me.obs1, "hsn")
            Me.lblUnit.SetBind(Me.obs1, "UnitSymbol")
            Me.lblSunit.SetBind(Me.obs1, "SaleUnit")
            Me.lblSaleUnit.SetBind(Me.obs1, "SaleUnit")
            Me.txtNccdAmt.SetBind(Me.obs, "NCCDAmt")
            Me.txtCessAmt.SetBind(Me.obs, "CessAmt")
            Me.txtAddlCessRt.SetBind(Me.obs, "AddlCessRt")
            Me.txtAddlCessAmt.SetBind(Me.obs, "AddlCessAmt")

            Me.txtQty.EntryNumber.DecimalLength = ModuleMain1.oOPTION1.DecimalQty
            Me.txtFree.EntryNumber.DecimalLength = ModuleMain1.oOPTION1.DecimalQty
            Me.txtTotQty.EntryNumber.DecimalLength = ModuleMain1.oOPTION1.DecimalQty
            ' When the journal already has lines, the grid lists them in hID order and TagTotal
            ' fills the totals. Otherwise WHERE 1 = 0 returns the same columns with no rows, so
            ' the column setup below still works, and all totals start at 0.
            If Me.obs.Count > 0 Then
                Me.DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & myHguid.ToSave & " Order By hID")
                Me.TagTotal()
            Else
                Me.DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE 1 = 0 ")
                Me.txtTotMRP.Text = 0
                Me.txtTotTrade.Text = 0
                Me.txtTotNet.Text = 0
                Me.txtTotTax.Text = 0
                Me.txtTotAddition.Text = 0
                Me.txtTotDisc.Text = 0
            End If
            With Me.DataGridView1
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = True
                .RowHeades.HeadersWidth = 40
            End With
            With Me.DataGridView1.ColDisplay
                .CaptionList = "Item, Quantity, Net Amount,hID"
                ' A width of 0 hides the hID column while keeping it in the grid's data.
                .WidthList = "175,80,115,0"
            End With
            With Me.DataGridView1.ColHeades
                .ApplyCustom = True
                .FillColor.FillColor = System.Drawing.Color.Pink
                .FillColor.FillColorA = System.Drawing.Color.DarkGreen
                .FillColor.FillColorB = System.Drawing.Color.Yellow
                .FillColor.FillColorC = System.Drawing.Color.Firebrick
            End With
            Me.DataGridView1.Font = New Font(Me.DataGridView1.Font.FontFamily, 11)
            Me.DataGridView1.ColHeades.HeadersHeight = 30
            ' Indexes 1 and 2 are totQty and netAmt, in the order of the select list, so changing
            ' that list shifts which columns get the n2 format.
            Me.DataGridView1.Columns(1).DefaultCellStyle.Format = "n2"
            Me.DataGridView1.Columns(2).DefaultCellStyle.Format = "n2"
            ' Moves to the last grid row, then refreshes the navigator before filling the
            ' controls, so the values shown come from the refreshed record.
            Me.DataGridView1.GoRowBottom()
            Me.RecNavigator1.DeRefresh()
            Me.fillvalueOnNavigation()

        Catch ex As Exception
            ' Any setup failure is reported to the user and not rethrown, so the form stays open
            ' with whatever part was already configured.
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmPurTranWholesaleGST_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Me.SplashScreenManager1.ShowWaitForm()
            With Me.RecNavigator1
                .SetConnString()
                ' The journal GUID is added to the filter through ToSave, so only that journal's
                ' ItemTran rows reach obs.
                .TableParent.Filter = "journalGUID =" & Me.myHguid.ToSave
                .SetPARENT(Me.obs, "ItemTran", "hID")
            End With
            ' The entry panel starts disabled when the form opens.
            Me.Panel3.Enabled = False

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reapplied after every mode change so sale quantity, total quantity, product name and
    ''' previous rate stay read-only in every mode.
    ''' </summary>
    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        Me.txtSaleQty.Enabled = False
        Me.txtTotQty.Enabled = False
        Me.txtProductName.Enabled = False
        Me.txtPreviousRate.Enabled = False
    End Sub

#End Region
End Class
End Namespace
