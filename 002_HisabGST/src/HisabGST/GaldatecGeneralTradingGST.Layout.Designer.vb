Namespace HisabGST
Partial Class GaldatecGeneralTradingGST
    Inherits HisabSys.oFormBase

    Friend WithEvents Panel1 As HisabSys.Controls.Panel
    Friend WithEvents TxtPrate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtTotProfit As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtGrossProfit As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents Panel13 As HisabSys.Controls.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents dgvPreviousSales As HisabSys.Controls.DataGridView
    Friend WithEvents Panel2 As HisabSys.Controls.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtTotNet As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtTotTrade As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtTotMRP As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents cboTaxPercent As HisabSys.Controls.CboBox
    Friend WithEvents PanelPurchase As System.Windows.Forms.Panel
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txtIdisP As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtMaxPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtLotP As HisabSys.Controls.TxtBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtTdisP As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtTdiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtBillAmount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtTotDiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtIDiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtTaxAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNetRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtNetTradeRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNetAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtTaxPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtGrossAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtTaxableAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents txtRemarks As HisabSys.Controls.TxtBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents btnPurchase As HisabSys.Controls.xButton
    Friend WithEvents txtMyBatch As HisabSys.Controls.TxtBox
    Friend WithEvents lblMyBatch As System.Windows.Forms.Label
    Friend WithEvents btnItem As HisabSys.Controls.xButton
    Friend WithEvents txtProductName As HisabSys.Controls.TxtBox
    Friend WithEvents TxtExtraDiscount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtTDiscPer As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label9 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New HisabSys.Controls.Panel()
        Me.TxtPrate = New HisabSys.Controls.TxtBoxNum()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtTotProfit = New HisabSys.Controls.TxtBoxNum()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtGrossProfit = New HisabSys.Controls.TxtBoxNum()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.Panel13 = New HisabSys.Controls.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.dgvPreviousSales = New HisabSys.Controls.DataGridView()
        Me.Panel2 = New HisabSys.Controls.Panel()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtTotNet = New HisabSys.Controls.TxtBoxNum()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtTotTrade = New HisabSys.Controls.TxtBoxNum()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtTotMRP = New HisabSys.Controls.TxtBoxNum()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.cboTaxPercent = New HisabSys.Controls.CboBox()
        Me.PanelPurchase = New System.Windows.Forms.Panel()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtIdisP = New HisabSys.Controls.TxtBoxNum()
        Me.txtMaxPercent = New HisabSys.Controls.TxtBoxNum()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtLotP = New HisabSys.Controls.TxtBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtTdisP = New HisabSys.Controls.TxtBoxNum()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txtTdiscAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtBillAmount = New HisabSys.Controls.TxtBoxNum()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtTotDiscAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtIDiscAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtTaxAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtNetRate = New HisabSys.Controls.TxtBoxNum()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtNetTradeRate = New HisabSys.Controls.TxtBoxNum()
        Me.txtNetAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtTaxPercent = New HisabSys.Controls.TxtBoxNum()
        Me.txtGrossAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtTaxableAmt = New HisabSys.Controls.TxtBoxNum()
        Me.DataGridView1 = New HisabSys.Controls.DataGridView()
        Me.txtRemarks = New HisabSys.Controls.TxtBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.btnPurchase = New HisabSys.Controls.xButton()
        Me.txtMyBatch = New HisabSys.Controls.TxtBox()
        Me.lblMyBatch = New System.Windows.Forms.Label()
        Me.btnItem = New HisabSys.Controls.xButton()
        Me.txtProductName = New HisabSys.Controls.TxtBox()
        Me.TxtExtraDiscount = New HisabSys.Controls.TxtBoxNum()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtTDiscPer = New HisabSys.Controls.TxtBoxNum()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtIDiscPer = New HisabSys.Controls.TxtBoxNum()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.dtExpDt = New HisabSys.Controls.TxtBoxMYr()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtFree = New HisabSys.Controls.TxtBoxNum()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtQty = New HisabSys.Controls.TxtBoxNum()
        Me.txtMrpAll = New HisabSys.Controls.TxtBoxNum()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtBillRate = New HisabSys.Controls.TxtBoxNum()
        Me.lblBillRate = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.lblUnit = New HisabSys.Controls.LabelSp()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtBatch = New HisabSys.Controls.TxtBox()
        Me.txtTotQty = New HisabSys.Controls.TxtBoxNum()
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.txtCessAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtNccdAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtNccdPercent = New HisabSys.Controls.TxtBoxNum()
        Me.lblTaxSuff = New System.Windows.Forms.Label()
        Me.txtTaxSuff = New HisabSys.Controls.TxtBoxNum()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtCessPercent = New HisabSys.Controls.TxtBoxNum()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtTotPrate = New HisabSys.Controls.TxtBoxNum()
        Me.btnFillItems = New HisabSys.Controls.CButton()
        Me.lblBin = New HisabSys.Controls.LabelSp()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.TxtNetPurchaseRate = New HisabSys.Controls.TxtBoxNum()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txtAddlCessAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtAddlCessRt = New HisabSys.Controls.TxtBoxNum()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(150, 30)
        Me.Panel1.TabIndex = 0
        '
        'TxtPrate
        '
        Me.TxtPrate.EntryNumber.DecimalLength = 2
        Me.TxtPrate.Location = New System.Drawing.Point(170, 12)
        Me.TxtPrate.Name = "TxtPrate"
        Me.TxtPrate.Size = New System.Drawing.Size(110, 22)
        Me.TxtPrate.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(288, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 20)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Total Profit"
        '
        'txtTotProfit
        '
        Me.txtTotProfit.EntryNumber.DecimalLength = 2
        Me.txtTotProfit.Location = New System.Drawing.Point(406, 12)
        Me.txtTotProfit.Name = "txtTotProfit"
        Me.txtTotProfit.Size = New System.Drawing.Size(110, 22)
        Me.txtTotProfit.TabIndex = 3
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(524, 12)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(110, 20)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Profit"
        '
        'txtGrossProfit
        '
        Me.txtGrossProfit.EntryNumber.DecimalLength = 2
        Me.txtGrossProfit.Location = New System.Drawing.Point(642, 12)
        Me.txtGrossProfit.Name = "txtGrossProfit"
        Me.txtGrossProfit.Size = New System.Drawing.Size(110, 22)
        Me.txtGrossProfit.TabIndex = 5
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(12, 46)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(110, 20)
        Me.Label15.TabIndex = 6
        Me.Label15.Text = "Purchase Rate"
        '
        'RecNavigator1
        '
        Me.RecNavigator1.Location = New System.Drawing.Point(130, 46)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 7
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        '
        'Panel13
        '
        Me.Panel13.Location = New System.Drawing.Point(446, 46)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(150, 30)
        Me.Panel13.TabIndex = 8
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(604, 46)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(90, 26)
        Me.btnExit.TabIndex = 9
        Me.btnExit.Text = "&Exit"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(702, 46)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(90, 26)
        Me.btnDelete.TabIndex = 10
        Me.btnDelete.Text = "&Delete"
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(12, 80)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(90, 26)
        Me.btnEdit.TabIndex = 11
        Me.btnEdit.Text = "&Edit"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(110, 80)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(90, 26)
        Me.btnAdd.TabIndex = 12
        Me.btnAdd.Text = "&Add"
        '
        'Panel2
        '
        Me.Panel2.Location = New System.Drawing.Point(208, 80)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(150, 30)
        Me.Panel2.TabIndex = 13
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(366, 80)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(110, 20)
        Me.Label22.TabIndex = 14
        Me.Label22.Text = "Total Net"
        '
        'txtTotNet
        '
        Me.txtTotNet.EntryNumber.DecimalLength = 2
        Me.txtTotNet.Location = New System.Drawing.Point(484, 80)
        Me.txtTotNet.Name = "txtTotNet"
        Me.txtTotNet.Size = New System.Drawing.Size(110, 22)
        Me.txtTotNet.TabIndex = 15
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(602, 80)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(110, 20)
        Me.Label27.TabIndex = 16
        Me.Label27.Text = "Total Trade"
        '
        'txtTotTrade
        '
        Me.txtTotTrade.EntryNumber.DecimalLength = 2
        Me.txtTotTrade.Location = New System.Drawing.Point(12, 114)
        Me.txtTotTrade.Name = "txtTotTrade"
        Me.txtTotTrade.Size = New System.Drawing.Size(110, 22)
        Me.txtTotTrade.TabIndex = 17
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(130, 114)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(110, 20)
        Me.Label31.TabIndex = 18
        Me.Label31.Text = "Total MRP"
        '
        'txtTotMRP
        '
        Me.txtTotMRP.EntryNumber.DecimalLength = 2
        Me.txtTotMRP.Location = New System.Drawing.Point(248, 114)
        Me.txtTotMRP.Name = "txtTotMRP"
        Me.txtTotMRP.Size = New System.Drawing.Size(110, 22)
        Me.txtTotMRP.TabIndex = 19
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(366, 114)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(110, 20)
        Me.Label35.TabIndex = 20
        Me.Label35.Text = "GST"
        '
        'cboTaxPercent
        '
        Me.cboTaxPercent.Location = New System.Drawing.Point(484, 114)
        Me.cboTaxPercent.Name = "cboTaxPercent"
        Me.cboTaxPercent.Size = New System.Drawing.Size(160, 22)
        Me.cboTaxPercent.TabIndex = 21
        '
        'PanelPurchase
        '
        Me.PanelPurchase.Location = New System.Drawing.Point(12, 148)
        Me.PanelPurchase.Name = "PanelPurchase"
        Me.PanelPurchase.Size = New System.Drawing.Size(150, 30)
        Me.PanelPurchase.TabIndex = 22
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(170, 148)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(110, 20)
        Me.Label34.TabIndex = 23
        Me.Label34.Text = "Pur. Item Disc %"
        '
        'txtIdisP
        '
        Me.txtIdisP.EntryNumber.DecimalLength = 2
        Me.txtIdisP.Location = New System.Drawing.Point(288, 148)
        Me.txtIdisP.Name = "txtIdisP"
        Me.txtIdisP.Size = New System.Drawing.Size(110, 22)
        Me.txtIdisP.TabIndex = 24
        '
        'txtMaxPercent
        '
        Me.txtMaxPercent.EntryNumber.DecimalLength = 2
        Me.txtMaxPercent.Location = New System.Drawing.Point(406, 148)
        Me.txtMaxPercent.Name = "txtMaxPercent"
        Me.txtMaxPercent.Size = New System.Drawing.Size(110, 22)
        Me.txtMaxPercent.TabIndex = 25
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(524, 148)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(110, 20)
        Me.Label21.TabIndex = 26
        Me.Label21.Text = "Max Disc %"
        '
        'txtLotP
        '
        Me.txtLotP.Location = New System.Drawing.Point(12, 182)
        Me.txtLotP.Name = "txtLotP"
        Me.txtLotP.Size = New System.Drawing.Size(160, 22)
        Me.txtLotP.TabIndex = 27
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(180, 182)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(110, 20)
        Me.Label19.TabIndex = 28
        Me.Label19.Text = "Pur. Trade Disc %"
        '
        'txtTdisP
        '
        Me.txtTdisP.EntryNumber.DecimalLength = 2
        Me.txtTdisP.Location = New System.Drawing.Point(298, 182)
        Me.txtTdisP.Name = "txtTdisP"
        Me.txtTdisP.Size = New System.Drawing.Size(110, 22)
        Me.txtTdisP.TabIndex = 29
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(416, 182)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(110, 20)
        Me.Label16.TabIndex = 30
        Me.Label16.Text = "Trade Disc"
        '
        'Panel3
        '
        Me.Panel3.Location = New System.Drawing.Point(534, 182)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(150, 30)
        Me.Panel3.TabIndex = 31
        '
        'txtTdiscAmt
        '
        Me.txtTdiscAmt.EntryNumber.DecimalLength = 2
        Me.txtTdiscAmt.Location = New System.Drawing.Point(12, 216)
        Me.txtTdiscAmt.Name = "txtTdiscAmt"
        Me.txtTdiscAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtTdiscAmt.TabIndex = 32
        '
        'txtBillAmount
        '
        Me.txtBillAmount.EntryNumber.DecimalLength = 2
        Me.txtBillAmount.Location = New System.Drawing.Point(130, 216)
        Me.txtBillAmount.Name = "txtBillAmount"
        Me.txtBillAmount.Size = New System.Drawing.Size(110, 22)
        Me.txtBillAmount.TabIndex = 33
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(248, 216)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(110, 20)
        Me.Label11.TabIndex = 34
        Me.Label11.Text = "Amount"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(366, 216)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(110, 20)
        Me.Label23.TabIndex = 35
        Me.Label23.Text = "Lot"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(484, 216)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(110, 20)
        Me.Label17.TabIndex = 36
        Me.Label17.Text = "Disc Amount"
        '
        'txtTotDiscAmt
        '
        Me.txtTotDiscAmt.EntryNumber.DecimalLength = 2
        Me.txtTotDiscAmt.Location = New System.Drawing.Point(602, 216)
        Me.txtTotDiscAmt.Name = "txtTotDiscAmt"
        Me.txtTotDiscAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtTotDiscAmt.TabIndex = 37
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(12, 250)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(110, 20)
        Me.Label18.TabIndex = 38
        Me.Label18.Text = "Item Disc"
        '
        'txtIDiscAmt
        '
        Me.txtIDiscAmt.EntryNumber.DecimalLength = 2
        Me.txtIDiscAmt.Location = New System.Drawing.Point(130, 250)
        Me.txtIDiscAmt.Name = "txtIDiscAmt"
        Me.txtIDiscAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtIDiscAmt.TabIndex = 39
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(248, 250)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(110, 20)
        Me.Label25.TabIndex = 40
        Me.Label25.Text = "Net Amount"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(366, 250)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(110, 20)
        Me.Label12.TabIndex = 41
        Me.Label12.Text = "GST Amount"
        '
        'txtTaxAmt
        '
        Me.txtTaxAmt.EntryNumber.DecimalLength = 2
        Me.txtTaxAmt.Location = New System.Drawing.Point(484, 250)
        Me.txtTaxAmt.Name = "txtTaxAmt"
        Me.txtTaxAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtTaxAmt.TabIndex = 42
        '
        'txtNetRate
        '
        Me.txtNetRate.EntryNumber.DecimalLength = 2
        Me.txtNetRate.Location = New System.Drawing.Point(602, 250)
        Me.txtNetRate.Name = "txtNetRate"
        Me.txtNetRate.Size = New System.Drawing.Size(110, 22)
        Me.txtNetRate.TabIndex = 43
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(12, 284)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(110, 20)
        Me.Label20.TabIndex = 44
        Me.Label20.Text = "Net Rate"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(130, 284)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 20)
        Me.Label1.TabIndex = 45
        Me.Label1.Text = "Net Trade Rate"
        '
        'txtNetTradeRate
        '
        Me.txtNetTradeRate.EntryNumber.DecimalLength = 2
        Me.txtNetTradeRate.Location = New System.Drawing.Point(248, 284)
        Me.txtNetTradeRate.Name = "txtNetTradeRate"
        Me.txtNetTradeRate.Size = New System.Drawing.Size(110, 22)
        Me.txtNetTradeRate.TabIndex = 46
        '
        'txtNetAmt
        '
        Me.txtNetAmt.EntryNumber.DecimalLength = 2
        Me.txtNetAmt.Location = New System.Drawing.Point(366, 284)
        Me.txtNetAmt.Name = "txtNetAmt"
        Me.txtNetAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtNetAmt.TabIndex = 47
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(484, 284)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 20)
        Me.Label4.TabIndex = 48
        Me.Label4.Text = "GST %"
        '
        'TxtTaxPercent
        '
        Me.TxtTaxPercent.EntryNumber.DecimalLength = 2
        Me.TxtTaxPercent.Location = New System.Drawing.Point(602, 284)
        Me.TxtTaxPercent.Name = "TxtTaxPercent"
        Me.TxtTaxPercent.Size = New System.Drawing.Size(110, 22)
        Me.TxtTaxPercent.TabIndex = 49
        '
        'txtGrossAmt
        '
        Me.txtGrossAmt.EntryNumber.DecimalLength = 2
        Me.txtGrossAmt.Location = New System.Drawing.Point(12, 318)
        Me.txtGrossAmt.Name = "txtGrossAmt"
        Me.txtGrossAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtGrossAmt.TabIndex = 50
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(130, 318)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 20)
        Me.Label2.TabIndex = 51
        Me.Label2.Text = "Gross Amount"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(248, 318)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 20)
        Me.Label6.TabIndex = 52
        Me.Label6.Text = "Taxable"
        '
        'TxtTaxableAmt
        '
        Me.TxtTaxableAmt.EntryNumber.DecimalLength = 2
        Me.TxtTaxableAmt.Location = New System.Drawing.Point(366, 318)
        Me.TxtTaxableAmt.Name = "TxtTaxableAmt"
        Me.TxtTaxableAmt.Size = New System.Drawing.Size(110, 22)
        Me.TxtTaxableAmt.TabIndex = 53
        '
        'txtRemarks
        '
        Me.txtRemarks.Location = New System.Drawing.Point(484, 318)
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(160, 22)
        Me.txtRemarks.TabIndex = 54
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(652, 318)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(110, 20)
        Me.Label33.TabIndex = 55
        Me.Label33.Text = "Remarks"
        '
        'btnPurchase
        '
        Me.btnPurchase.Location = New System.Drawing.Point(770, 318)
        Me.btnPurchase.Name = "btnPurchase"
        Me.btnPurchase.Size = New System.Drawing.Size(30, 22)
        Me.btnPurchase.TabIndex = 56
        Me.btnPurchase.Text = "Purchase"
        '
        'txtMyBatch
        '
        Me.txtMyBatch.Location = New System.Drawing.Point(12, 352)
        Me.txtMyBatch.Name = "txtMyBatch"
        Me.txtMyBatch.Size = New System.Drawing.Size(160, 22)
        Me.txtMyBatch.TabIndex = 57
        '
        'lblMyBatch
        '
        Me.lblMyBatch.Location = New System.Drawing.Point(180, 352)
        Me.lblMyBatch.Name = "lblMyBatch"
        Me.lblMyBatch.Size = New System.Drawing.Size(110, 20)
        Me.lblMyBatch.TabIndex = 58
        Me.lblMyBatch.Text = "My Batch"
        '
        'btnItem
        '
        Me.btnItem.Location = New System.Drawing.Point(298, 352)
        Me.btnItem.Name = "btnItem"
        Me.btnItem.Size = New System.Drawing.Size(30, 22)
        Me.btnItem.TabIndex = 59
        Me.btnItem.Text = "Item"
        '
        'txtProductName
        '
        Me.txtProductName.Location = New System.Drawing.Point(336, 352)
        Me.txtProductName.Name = "txtProductName"
        Me.txtProductName.Size = New System.Drawing.Size(160, 22)
        Me.txtProductName.TabIndex = 60
        '
        'TxtExtraDiscount
        '
        Me.TxtExtraDiscount.EntryNumber.DecimalLength = 2
        Me.TxtExtraDiscount.Location = New System.Drawing.Point(504, 352)
        Me.TxtExtraDiscount.Name = "TxtExtraDiscount"
        Me.TxtExtraDiscount.Size = New System.Drawing.Size(110, 22)
        Me.TxtExtraDiscount.TabIndex = 61
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(622, 352)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(110, 20)
        Me.Label13.TabIndex = 62
        Me.Label13.Text = "Extra Disc"
        '
        'txtTDiscPer
        '
        Me.txtTDiscPer.EntryNumber.DecimalLength = 2
        Me.txtTDiscPer.Location = New System.Drawing.Point(12, 386)
        Me.txtTDiscPer.Name = "txtTDiscPer"
        Me.txtTDiscPer.Size = New System.Drawing.Size(110, 22)
        Me.txtTDiscPer.TabIndex = 63
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(130, 386)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(110, 20)
        Me.Label9.TabIndex = 64
        Me.Label9.Text = "Item Disc %"
        '
        'txtIDiscPer
        '
        Me.txtIDiscPer.EntryNumber.DecimalLength = 2
        Me.txtIDiscPer.Location = New System.Drawing.Point(248, 386)
        Me.txtIDiscPer.Name = "txtIDiscPer"
        Me.txtIDiscPer.Size = New System.Drawing.Size(110, 22)
        Me.txtIDiscPer.TabIndex = 65
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(366, 386)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(110, 20)
        Me.Label10.TabIndex = 66
        Me.Label10.Text = "Expiry"
        '
        'dtExpDt
        '
        Me.dtExpDt.Location = New System.Drawing.Point(484, 386)
        Me.dtExpDt.Name = "dtExpDt"
        Me.dtExpDt.Size = New System.Drawing.Size(110, 22)
        Me.dtExpDt.TabIndex = 67
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(602, 386)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(110, 20)
        Me.Label8.TabIndex = 68
        Me.Label8.Text = "Free"
        '
        'txtFree
        '
        Me.txtFree.Location = New System.Drawing.Point(12, 420)
        Me.txtFree.Name = "txtFree"
        Me.txtFree.Size = New System.Drawing.Size(110, 22)
        Me.txtFree.TabIndex = 69
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(130, 420)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 20)
        Me.Label7.TabIndex = 70
        Me.Label7.Text = "Quantity"
        '
        'txtQty
        '
        Me.txtQty.Location = New System.Drawing.Point(248, 420)
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(110, 22)
        Me.txtQty.TabIndex = 71
        '
        'txtMrpAll
        '
        Me.txtMrpAll.EntryNumber.DecimalLength = 2
        Me.txtMrpAll.Location = New System.Drawing.Point(366, 420)
        Me.txtMrpAll.Name = "txtMrpAll"
        Me.txtMrpAll.Size = New System.Drawing.Size(110, 22)
        Me.txtMrpAll.TabIndex = 72
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(484, 420)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(110, 20)
        Me.Label32.TabIndex = 73
        Me.Label32.Text = "MRP"
        '
        'txtBillRate
        '
        Me.txtBillRate.Location = New System.Drawing.Point(602, 420)
        Me.txtBillRate.Name = "txtBillRate"
        Me.txtBillRate.Size = New System.Drawing.Size(110, 22)
        Me.txtBillRate.TabIndex = 74
        '
        'lblBillRate
        '
        Me.lblBillRate.Location = New System.Drawing.Point(12, 454)
        Me.lblBillRate.Name = "lblBillRate"
        Me.lblBillRate.Size = New System.Drawing.Size(110, 20)
        Me.lblBillRate.TabIndex = 75
        Me.lblBillRate.Text = "Bill Rate"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(130, 454)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(110, 20)
        Me.Label30.TabIndex = 76
        Me.Label30.Text = "Trade Disc %"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(248, 454)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(110, 20)
        Me.Label28.TabIndex = 77
        Me.Label28.Text = "Total Qty"
        '
        'lblUnit
        '
        Me.lblUnit.Location = New System.Drawing.Point(366, 454)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(110, 20)
        Me.lblUnit.TabIndex = 78
        Me.lblUnit.Text = "Unit"
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(484, 454)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(110, 20)
        Me.Label29.TabIndex = 79
        Me.Label29.Text = "Batch"
        '
        'txtBatch
        '
        Me.txtBatch.Location = New System.Drawing.Point(602, 454)
        Me.txtBatch.Name = "txtBatch"
        Me.txtBatch.Size = New System.Drawing.Size(160, 22)
        Me.txtBatch.TabIndex = 80
        '
        'txtTotQty
        '
        Me.txtTotQty.Location = New System.Drawing.Point(12, 488)
        Me.txtTotQty.Name = "txtTotQty"
        Me.txtTotQty.Size = New System.Drawing.Size(110, 22)
        Me.txtTotQty.TabIndex = 81
        '
        'txtCessAmt
        '
        Me.txtCessAmt.EntryNumber.DecimalLength = 2
        Me.txtCessAmt.Location = New System.Drawing.Point(130, 488)
        Me.txtCessAmt.Name = "txtCessAmt"
        Me.txtCessAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtCessAmt.TabIndex = 82
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(248, 488)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(110, 20)
        Me.Label24.TabIndex = 83
        Me.Label24.Text = "NCCD Amount"
        '
        'txtNccdAmt
        '
        Me.txtNccdAmt.EntryNumber.DecimalLength = 2
        Me.txtNccdAmt.Location = New System.Drawing.Point(366, 488)
        Me.txtNccdAmt.Name = "txtNccdAmt"
        Me.txtNccdAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtNccdAmt.TabIndex = 84
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(484, 488)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(110, 20)
        Me.Label36.TabIndex = 85
        Me.Label36.Text = "Cess Amount"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(602, 488)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 20)
        Me.Label5.TabIndex = 86
        Me.Label5.Text = "NCCD %"
        '
        'txtNccdPercent
        '
        Me.txtNccdPercent.EntryNumber.DecimalLength = 2
        Me.txtNccdPercent.Location = New System.Drawing.Point(12, 522)
        Me.txtNccdPercent.Name = "txtNccdPercent"
        Me.txtNccdPercent.Size = New System.Drawing.Size(110, 22)
        Me.txtNccdPercent.TabIndex = 87
        '
        'lblTaxSuff
        '
        Me.lblTaxSuff.Location = New System.Drawing.Point(130, 522)
        Me.lblTaxSuff.Name = "lblTaxSuff"
        Me.lblTaxSuff.Size = New System.Drawing.Size(110, 20)
        Me.lblTaxSuff.TabIndex = 88
        Me.lblTaxSuff.Text = "Tax Suff"
        '
        'txtTaxSuff
        '
        Me.txtTaxSuff.EntryNumber.DecimalLength = 2
        Me.txtTaxSuff.Location = New System.Drawing.Point(248, 522)
        Me.txtTaxSuff.Name = "txtTaxSuff"
        Me.txtTaxSuff.Size = New System.Drawing.Size(110, 22)
        Me.txtTaxSuff.TabIndex = 89
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(366, 522)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(110, 20)
        Me.Label26.TabIndex = 90
        Me.Label26.Text = "Cess %"
        '
        'txtCessPercent
        '
        Me.txtCessPercent.EntryNumber.DecimalLength = 2
        Me.txtCessPercent.Location = New System.Drawing.Point(484, 522)
        Me.txtCessPercent.Name = "txtCessPercent"
        Me.txtCessPercent.Size = New System.Drawing.Size(110, 22)
        Me.txtCessPercent.TabIndex = 91
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(602, 522)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(110, 20)
        Me.Label37.TabIndex = 92
        Me.Label37.Text = "Total Purchase"
        '
        'txtTotPrate
        '
        Me.txtTotPrate.EntryNumber.DecimalLength = 2
        Me.txtTotPrate.Location = New System.Drawing.Point(12, 556)
        Me.txtTotPrate.Name = "txtTotPrate"
        Me.txtTotPrate.Size = New System.Drawing.Size(110, 22)
        Me.txtTotPrate.TabIndex = 93
        '
        'btnFillItems
        '
        Me.btnFillItems.Location = New System.Drawing.Point(130, 556)
        Me.btnFillItems.Name = "btnFillItems"
        Me.btnFillItems.Size = New System.Drawing.Size(90, 26)
        Me.btnFillItems.TabIndex = 94
        Me.btnFillItems.Text = "Fill Items"
        '
        'lblBin
        '
        Me.lblBin.Location = New System.Drawing.Point(228, 556)
        Me.lblBin.Name = "lblBin"
        Me.lblBin.Size = New System.Drawing.Size(110, 20)
        Me.lblBin.TabIndex = 95
        Me.lblBin.Text = "Bin"
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(346, 556)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(110, 20)
        Me.Label38.TabIndex = 96
        Me.Label38.Text = "Net Purchase Rate"
        '
        'TxtNetPurchaseRate
        '
        Me.TxtNetPurchaseRate.EntryNumber.DecimalLength = 2
        Me.TxtNetPurchaseRate.Location = New System.Drawing.Point(464, 556)
        Me.TxtNetPurchaseRate.Name = "TxtNetPurchaseRate"
        Me.TxtNetPurchaseRate.Size = New System.Drawing.Size(110, 22)
        Me.TxtNetPurchaseRate.TabIndex = 97
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(582, 556)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(110, 20)
        Me.Label39.TabIndex = 98
        Me.Label39.Text = "Item"
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(12, 590)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(110, 20)
        Me.Label40.TabIndex = 99
        Me.Label40.Text = "Addl Cess Amount"
        '
        'txtAddlCessAmt
        '
        Me.txtAddlCessAmt.EntryNumber.DecimalLength = 2
        Me.txtAddlCessAmt.Location = New System.Drawing.Point(130, 590)
        Me.txtAddlCessAmt.Name = "txtAddlCessAmt"
        Me.txtAddlCessAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtAddlCessAmt.TabIndex = 100
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(248, 590)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(110, 20)
        Me.Label41.TabIndex = 101
        Me.Label41.Text = "Addl Cess Rate"
        '
        'txtAddlCessRt
        '
        Me.txtAddlCessRt.EntryNumber.DecimalLength = 2
        Me.txtAddlCessRt.Location = New System.Drawing.Point(366, 590)
        Me.txtAddlCessRt.Name = "txtAddlCessRt"
        Me.txtAddlCessRt.Size = New System.Drawing.Size(110, 22)
        Me.txtAddlCessRt.TabIndex = 102
        '
        'dgvPreviousSales
        '
        Me.dgvPreviousSales.Location = New System.Drawing.Point(12, 624)
        Me.dgvPreviousSales.Name = "dgvPreviousSales"
        Me.dgvPreviousSales.Size = New System.Drawing.Size(780, 180)
        Me.dgvPreviousSales.TabIndex = 103
        '
        'DataGridView1
        '
        Me.DataGridView1.Location = New System.Drawing.Point(12, 812)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(780, 180)
        Me.DataGridView1.TabIndex = 104
        '
        'GaldatecGeneralTradingGST
        '
        Me.ClientSize = New System.Drawing.Size(812, 1040)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TxtPrate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtTotProfit)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtGrossProfit)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.Panel13)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.txtTotNet)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.txtTotTrade)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.txtTotMRP)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.cboTaxPercent)
        Me.Controls.Add(Me.PanelPurchase)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.txtIdisP)
        Me.Controls.Add(Me.txtMaxPercent)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.txtLotP)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.txtTdisP)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.txtTdiscAmt)
        Me.Controls.Add(Me.txtBillAmount)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtTotDiscAmt)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txtIDiscAmt)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtTaxAmt)
        Me.Controls.Add(Me.txtNetRate)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNetTradeRate)
        Me.Controls.Add(Me.txtNetAmt)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxtTaxPercent)
        Me.Controls.Add(Me.txtGrossAmt)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtTaxableAmt)
        Me.Controls.Add(Me.txtRemarks)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.btnPurchase)
        Me.Controls.Add(Me.txtMyBatch)
        Me.Controls.Add(Me.lblMyBatch)
        Me.Controls.Add(Me.btnItem)
        Me.Controls.Add(Me.txtProductName)
        Me.Controls.Add(Me.TxtExtraDiscount)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtTDiscPer)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtIDiscPer)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.dtExpDt)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtFree)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtQty)
        Me.Controls.Add(Me.txtMrpAll)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.txtBillRate)
        Me.Controls.Add(Me.lblBillRate)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.lblUnit)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.txtBatch)
        Me.Controls.Add(Me.txtTotQty)
        Me.Controls.Add(Me.txtCessAmt)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.txtNccdAmt)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtNccdPercent)
        Me.Controls.Add(Me.lblTaxSuff)
        Me.Controls.Add(Me.txtTaxSuff)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.txtCessPercent)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.txtTotPrate)
        Me.Controls.Add(Me.btnFillItems)
        Me.Controls.Add(Me.lblBin)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.TxtNetPurchaseRate)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.txtAddlCessAmt)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.txtAddlCessRt)
        Me.Controls.Add(Me.dgvPreviousSales)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "GaldatecGeneralTradingGST"
        Me.Text = "GaldatecGeneralTradingGST"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
