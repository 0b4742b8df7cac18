' Builds an entry screen for manufacturing output lines that belong to one journal GUID. On Load,
' the record navigator is filtered to debit-side ItemTran rows for that GUID and bound to obs, and
' Panel3 is disabled. The DE handler sets up mode buttons, fills two ListMaster lookups, binds
' line fields to obs and product fields to obs1, and fills the summary grid from the same GUID.
' The grid query depends on obs.Count, so it reflects whatever SetPARENT has loaded by then. After
' every mode change, four derived fields are disabled again.
Imports HisabSys.DataMaster

Namespace HisabGST
Partial Public Class frmMfgOutput
    Inherits HisabSys.oFormBase

    Dim WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager

    ''' <summary>
    ''' Journal GUID shared by the navigator filter and the grid query. It is passed through ToSave
    ''' before being joined into SQL.
    ''' </summary>
    Public Property myHguid As String = ""
    Public Property myJournalID As Integer = 0
    Public Property myVendorID As Integer = 0
    Public Property myTotalExpense As Decimal = 0

    Private Sub frmMfgOutput_DE() Handles Me.DE
        Try

            ' Pressing Esc acts as a click on btnExit, which matches CancelByEsc below.
            Me.CancelButton = btnExit

            With oAEM1
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)

                .setTagInvert(btnItem)
                .CancelByEsc = True

                .setTagInvert(Me.DataGridView1)

            End With

            With cboTaxPercent
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' Only active ListMaster rows of group 8 are listed, sorted by name. SelectedIndex
                ' -1 leaves nothing chosen until the taxID binding supplies a value.
                .DataSource = oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=8 and is_inactive = 'False' ORDER BY nm")
                .SelectedIndex = -1
            End With

            With CboBin
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' Same pattern as the tax list, using group 4 for the bin lookup bound to BinID.
                .DataSource = oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=4 and is_inactive = 'False' ORDER BY nm")
                .SelectedIndex = -1
            End With

            ' Quantity boxes use the quantity precision option, and rate boxes use the amount
            ' precision option.
            txtTotQty.EntryNumber.DecimalLength = oOPTION1.DecimalQty

            txtBillRate.EntryNumber.DecimalLength = oOPTION1.DecimalAmt
            txtTradeRate.EntryNumber.DecimalLength = oOPTION1.DecimalAmt

            ' When the screen option equals 2, the expiry date is hidden and the batch box's
            ' next-key mode is set to Single.
            If oOPTION1.PurchaseDetailsScreen = 2 Then
                lblExpDt.Visible = False
                dtExpDt.Visible = False
                txtBatch.NextKey = HisabSys.eNextByTab.Single

            End If

            txtSaleQty.Enabled = False
            ' Product name, HSN and unit labels bind to obs1. Every other line value binds to obs.
            txtProductName.SetBind(obs1, "nm")
            txtBatch.SetBind(obs, "batch")
            txtQty.SetBind(obs, "qty")
            txtFree.SetBind(obs, "freeqty")
            txtTotQty.SetBind(obs, "totqty")

            dtExpDt.SetBind(obs, "expdt")
            txtBillRate.SetBind(obs, "billRate")
            txtNccdPercent.SetBind(obs, "NCCDPercent")
            txtCessPercent.SetBind(obs, "CessPercent")

            txtIDiscPer.SetBind(obs, "idiscPercent")
            txtTDiscPer.SetBind(obs, "TradeDiscPercent")
            txtSplDiscAmt.SetBind(obs, "SplDiscAmt")

            txtTradeRate.SetBind(obs, "TradeRate")
            txtTaxAmt.SetBind(obs, "TaxAmt")
            txtMrpAll.SetBind(obs, "mrpall")
            TxtTaxPercent.SetBind(obs, "TaxPercent")

            txtPreviousRate.SetBind(obs, "PrevRate")
            txtNetRate.SetBind(obs, "NetRate")
            txtNetAmt.SetBind(obs, "NetAmt")

            txtPrate.SetBind(obs, "prate")
            txtTaxSuff.SetBind(obs, "cst_rt")
            txtGrossAmt.SetBind(obs, "gross_amt")

            CboBin.SetBind(obs, "BinID")
            cboTaxPercent.SetBind(obs, "taxID")
            TxtTaxableAmt.SetBind(obs, "TaxableAmt")

            txtHSN.SetBind(obs1, "hsn")
            lblUnit.SetBind(obs1, "UnitSymbol")
            lblSunit.SetBind(obs1, "SaleUnit")
            lblSaleUnit.SetBind(obs1, "SaleUnit")
            txtNccdAmt.SetBind(obs, "NCCDAmt")
            txtCessAmt.SetBind(obs, "CessAmt")

            txtAddlCessRt.SetBind(obs, "AddlCessRt")
            txtAddlCessAmt.SetBind(obs, "AddlCessAmt")

            ' This repeats the DecimalLength already set for txtTotQty, so both settings must
            ' agree.
            Me.txtQty.EntryNumber.DecimalLength = oOPTION1.DecimalQty
            Me.txtFree.EntryNumber.DecimalLength = oOPTION1.DecimalQty
            Me.txtTotQty.EntryNumber.DecimalLength = oOPTION1.DecimalQty

            ' With rows present, the grid lists this journal's debit lines and TagTotal fills the
            ' totals. Otherwise the always-false 1 = 0 filter returns the columns with no rows,
            ' and every total box is set to 0.
            If obs.Count > 0 Then
                Me.DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE dr_side = 1 and journalGUID = " & HisabSys.oLIB.Strings.ToSave(_myHguid) & " Order By hID")
                TagTotal()
            Else
                Me.DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE 1 = 0 ")
                Me.txtTotMRP.Text = 0
                Me.txtTotTrade.Text = 0
                Me.txtTotNet.Text = 0
                Me.txtTotTax.Text = 0
                Me.txtTotAddition.Text = 0
                Me.txtTotDisc.Text = 0

            End If

            With DataGridView1
                .ScrollBars = Windows.Forms.ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = True
                .RowHeades.HeadersWidth = 40
            End With

            With Me.DataGridView1.ColDisplay
                ' A width of 0 hides the hID key column while keeping it in the data.
                .CaptionList = "Item, Quantity, Net Amount,hID"
                .WidthList = "175,80,115,0"
            End With

            With Me.DataGridView1.ColHeades
                .ApplyCustom = True
                .FillColor.FillColor = Color.Pink
                .FillColor.FillColorA = Color.DarkGreen
                .FillColor.FillColorB = Color.Yellow
                .FillColor.FillColorC = Color.Firebrick
            End With

            DataGridView1.Font = New Font(DataGridView1.Font.FontFamily, 11)
            DataGridView1.ColHeades.HeadersHeight = 30

            ' Columns 1 and 2 are totQty and netAmt. For example, 12.5 shows as 12.50.
            DataGridView1.Columns(1).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(2).DefaultCellStyle.Format = "n2"

            ' Moves to the last grid row, then refreshes the navigator and loads the current
            ' record's values into the form.
            DataGridView1.GoRowBottom()
            RecNavigator1.DeRefresh()
            Call fillvalueOnNavigation()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmMfgOutput_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Me.SplashScreenManager1.ShowWaitForm()
            With RecNavigator1
                .SetConnString()
                ' This filter matches the grid's WHERE clause, so the navigator and the grid cover
                ' the same lines.
                .TableParent.Filter = "dr_side = 1 and journalGUID =" & HisabSys.oLIB.Strings.ToSave(_myHguid)
                .SetPARENT(obs, "ItemTran")
            End With

            Panel3.Enabled = False

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        ' Runs after each mode change, so these four fields stay disabled in every mode.
        txtSaleQty.Enabled = False
        txtTotQty.Enabled = False
        txtProductName.Enabled = False
        txtPreviousRate.Enabled = False
    End Sub
End Class
End Namespace
