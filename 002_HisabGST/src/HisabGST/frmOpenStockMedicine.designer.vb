Namespace HisabGST
Partial Class frmOpenStockMedicine
    Inherits HisabSys.oFormBase

    Friend WithEvents Panel1 As HisabSys.Controls.Panel
    Friend WithEvents txtBatch As HisabSys.Controls.TxtBox
    Friend WithEvents Label28 As HisabSys.Controls.LabelSp
    Friend WithEvents Label30 As HisabSys.Controls.LabelSp
    Friend WithEvents txtQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label29 As HisabSys.Controls.LabelSp
    Friend WithEvents txtMrpAll As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtBillRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents Label32 As HisabSys.Controls.LabelSp
    Friend WithEvents txtSplDiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTradeRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label21 As HisabSys.Controls.LabelSp
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents Panel13 As HisabSys.Controls.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents lblUnit As HisabSys.Controls.LabelSp
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents lblSaleUnit As HisabSys.Controls.LabelSp
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
    Friend WithEvents Label7 As HisabSys.Controls.LabelSp
    Friend WithEvents btnFind As HisabSys.Controls.CButton
    Friend WithEvents btnItem As HisabSys.Controls.xButton
    Friend WithEvents Label8 As HisabSys.Controls.LabelSp
    Friend WithEvents txtFree As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label9 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTotQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label13 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTDiscPer As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label12 As HisabSys.Controls.LabelSp
    Friend WithEvents txtIDiscPer As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label14 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTaxSuff As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label31 As HisabSys.Controls.LabelSp
    Friend WithEvents Label15 As HisabSys.Controls.LabelSp
    Friend WithEvents cboTaxPercent As HisabSys.Controls.CboBox
    Friend WithEvents txtProductName As HisabSys.Controls.TxtBox
    Friend WithEvents Panel3 As HisabSys.Controls.Panel
    Friend WithEvents txtTdiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label16 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTotDiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtIDiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label19 As HisabSys.Controls.LabelSp
    Friend WithEvents Label20 As HisabSys.Controls.LabelSp
    Friend WithEvents txtPrate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label22 As HisabSys.Controls.LabelSp
    Friend WithEvents txtGrossAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label33 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTaxableAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label34 As HisabSys.Controls.LabelSp
    Friend WithEvents txtNetAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNetRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTaxAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label36 As HisabSys.Controls.LabelSp
    Friend WithEvents Label37 As HisabSys.Controls.LabelSp
    Friend WithEvents Label38 As HisabSys.Controls.LabelSp
    Friend WithEvents txtBillAmount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label39 As HisabSys.Controls.LabelSp

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New HisabSys.Controls.Panel()
        Me.txtBatch = New HisabSys.Controls.TxtBox()
        Me.Label28 = New HisabSys.Controls.LabelSp()
        Me.Label30 = New HisabSys.Controls.LabelSp()
        Me.txtQty = New HisabSys.Controls.TxtBoxNum()
        Me.Label29 = New HisabSys.Controls.LabelSp()
        Me.txtMrpAll = New HisabSys.Controls.TxtBoxNum()
        Me.txtBillRate = New HisabSys.Controls.TxtBoxNum()
        Me.Label5 = New HisabSys.Controls.LabelSp()
        Me.Label32 = New HisabSys.Controls.LabelSp()
        Me.txtSplDiscAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtTradeRate = New HisabSys.Controls.TxtBoxNum()
        Me.Label21 = New HisabSys.Controls.LabelSp()
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.Panel13 = New HisabSys.Controls.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.DataGridView1 = New HisabSys.Controls.DataGridView()
        Me.lblUnit = New HisabSys.Controls.LabelSp()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.lblSaleUnit = New HisabSys.Controls.LabelSp()
        Me.Label3 = New HisabSys.Controls.LabelSp()
        Me.Label7 = New HisabSys.Controls.LabelSp()
        Me.btnFind = New HisabSys.Controls.CButton()
        Me.btnItem = New HisabSys.Controls.xButton()
        Me.Label8 = New HisabSys.Controls.LabelSp()
        Me.txtFree = New HisabSys.Controls.TxtBoxNum()
        Me.Label9 = New HisabSys.Controls.LabelSp()
        Me.txtTotQty = New HisabSys.Controls.TxtBoxNum()
        Me.Label13 = New HisabSys.Controls.LabelSp()
        Me.txtTDiscPer = New HisabSys.Controls.TxtBoxNum()
        Me.Label12 = New HisabSys.Controls.LabelSp()
        Me.txtIDiscPer = New HisabSys.Controls.TxtBoxNum()
        Me.Label14 = New HisabSys.Controls.LabelSp()
        Me.txtTaxSuff = New HisabSys.Controls.TxtBoxNum()
        Me.Label31 = New HisabSys.Controls.LabelSp()
        Me.Label15 = New HisabSys.Controls.LabelSp()
        Me.cboTaxPercent = New HisabSys.Controls.CboBox()
        Me.txtProductName = New HisabSys.Controls.TxtBox()
        Me.Panel3 = New HisabSys.Controls.Panel()
        Me.txtTdiscAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label16 = New HisabSys.Controls.LabelSp()
        Me.txtTotDiscAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtIDiscAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label19 = New HisabSys.Controls.LabelSp()
        Me.Label20 = New HisabSys.Controls.LabelSp()
        Me.txtPrate = New HisabSys.Controls.TxtBoxNum()
        Me.Label22 = New HisabSys.Controls.LabelSp()
        Me.txtGrossAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label33 = New HisabSys.Controls.LabelSp()
        Me.txtTaxableAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label34 = New HisabSys.Controls.LabelSp()
        Me.txtNetAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtNetRate = New HisabSys.Controls.TxtBoxNum()
        Me.txtTaxAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label36 = New HisabSys.Controls.LabelSp()
        Me.Label37 = New HisabSys.Controls.LabelSp()
        Me.Label38 = New HisabSys.Controls.LabelSp()
        Me.txtBillAmount = New HisabSys.Controls.TxtBoxNum()
        Me.Label39 = New HisabSys.Controls.LabelSp()
        Me.TxtBoxMYr1 = New HisabSys.Controls.TxtBoxMYr()
        Me.btnFilter = New HisabSys.Controls.CButton()
        Me.txtNCCDAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.txtCessPercent = New HisabSys.Controls.TxtBoxNum()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.TxtTaxPercent = New HisabSys.Controls.TxtBoxNum()
        Me.Label35 = New HisabSys.Controls.LabelSp()
        Me.txtCessAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label4 = New HisabSys.Controls.LabelSp()
        Me.txtNCCDpercent = New HisabSys.Controls.TxtBoxNum()
        Me.Label6 = New HisabSys.Controls.LabelSp()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtAddlCessRt = New HisabSys.Controls.TxtBoxNum()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtAddlCessAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CboBin = New HisabSys.Controls.CboBox()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(150, 30)
        Me.Panel1.TabIndex = 0
        '
        'txtBatch
        '
        Me.txtBatch.Location = New System.Drawing.Point(170, 12)
        Me.txtBatch.Name = "txtBatch"
        Me.txtBatch.Size = New System.Drawing.Size(160, 22)
        Me.txtBatch.TabIndex = 1
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(338, 12)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(110, 20)
        Me.Label28.TabIndex = 2
        Me.Label28.Text = "Batch"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(456, 12)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(110, 20)
        Me.Label30.TabIndex = 3
        Me.Label30.Text = "Quantity"
        '
        'txtQty
        '
        Me.txtQty.Location = New System.Drawing.Point(574, 12)
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(110, 22)
        Me.txtQty.TabIndex = 4
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(12, 46)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(110, 20)
        Me.Label29.TabIndex = 5
        Me.Label29.Text = "MRP"
        '
        'txtMrpAll
        '
        Me.txtMrpAll.EntryNumber.DecimalLength = 2
        Me.txtMrpAll.Location = New System.Drawing.Point(130, 46)
        Me.txtMrpAll.Name = "txtMrpAll"
        Me.txtMrpAll.Size = New System.Drawing.Size(110, 22)
        Me.txtMrpAll.TabIndex = 6
        '
        'txtBillRate
        '
        Me.txtBillRate.Location = New System.Drawing.Point(248, 46)
        Me.txtBillRate.Name = "txtBillRate"
        Me.txtBillRate.Size = New System.Drawing.Size(110, 22)
        Me.txtBillRate.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(366, 46)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 20)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Rate"
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(484, 46)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(110, 20)
        Me.Label32.TabIndex = 9
        Me.Label32.Text = "Special Disc"
        '
        'txtSplDiscAmt
        '
        Me.txtSplDiscAmt.EntryNumber.DecimalLength = 2
        Me.txtSplDiscAmt.Location = New System.Drawing.Point(602, 46)
        Me.txtSplDiscAmt.Name = "txtSplDiscAmt"
        Me.txtSplDiscAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtSplDiscAmt.TabIndex = 10
        '
        'txtTradeRate
        '
        Me.txtTradeRate.Location = New System.Drawing.Point(12, 80)
        Me.txtTradeRate.Name = "txtTradeRate"
        Me.txtTradeRate.Size = New System.Drawing.Size(110, 22)
        Me.txtTradeRate.TabIndex = 11
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(130, 80)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(110, 20)
        Me.Label21.TabIndex = 12
        Me.Label21.Text = "Trade Rate"
        '
        'Panel13
        '
        Me.Panel13.Location = New System.Drawing.Point(248, 80)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(150, 30)
        Me.Panel13.TabIndex = 13
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(406, 80)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(90, 26)
        Me.btnExit.TabIndex = 14
        Me.btnExit.Text = "&Exit"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(504, 80)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(90, 26)
        Me.btnDelete.TabIndex = 15
        Me.btnDelete.Text = "&Delete"
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(602, 80)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(90, 26)
        Me.btnEdit.TabIndex = 16
        Me.btnEdit.Text = "&Edit"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(700, 80)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(90, 26)
        Me.btnAdd.TabIndex = 17
        Me.btnAdd.Text = "&Add"
        '
        'lblUnit
        '
        Me.lblUnit.Location = New System.Drawing.Point(12, 114)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(110, 20)
        Me.lblUnit.TabIndex = 18
        Me.lblUnit.Text = "Unit"
        '
        'RecNavigator1
        '
        Me.RecNavigator1.Location = New System.Drawing.Point(130, 114)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 19
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        '
        'lblSaleUnit
        '
        Me.lblSaleUnit.Location = New System.Drawing.Point(446, 114)
        Me.lblSaleUnit.Name = "lblSaleUnit"
        Me.lblSaleUnit.Size = New System.Drawing.Size(110, 20)
        Me.lblSaleUnit.TabIndex = 20
        Me.lblSaleUnit.Text = "Sale Unit"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(564, 114)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 20)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Sale Unit"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(682, 114)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 20)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Trade Disc"
        '
        'btnFind
        '
        Me.btnFind.Location = New System.Drawing.Point(12, 148)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(90, 26)
        Me.btnFind.TabIndex = 23
        Me.btnFind.Text = "Find"
        '
        'btnItem
        '
        Me.btnItem.Location = New System.Drawing.Point(110, 148)
        Me.btnItem.Name = "btnItem"
        Me.btnItem.Size = New System.Drawing.Size(30, 22)
        Me.btnItem.TabIndex = 24
        Me.btnItem.Text = "Item"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(148, 148)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(110, 20)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Free"
        '
        'txtFree
        '
        Me.txtFree.Location = New System.Drawing.Point(266, 148)
        Me.txtFree.Name = "txtFree"
        Me.txtFree.Size = New System.Drawing.Size(110, 22)
        Me.txtFree.TabIndex = 26
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(384, 148)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(110, 20)
        Me.Label9.TabIndex = 27
        Me.Label9.Text = "Total Qty"
        '
        'txtTotQty
        '
        Me.txtTotQty.Location = New System.Drawing.Point(502, 148)
        Me.txtTotQty.Name = "txtTotQty"
        Me.txtTotQty.Size = New System.Drawing.Size(110, 22)
        Me.txtTotQty.TabIndex = 28
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(620, 148)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(110, 20)
        Me.Label13.TabIndex = 29
        Me.Label13.Text = "Trade Disc %"
        '
        'txtTDiscPer
        '
        Me.txtTDiscPer.EntryNumber.DecimalLength = 2
        Me.txtTDiscPer.Location = New System.Drawing.Point(12, 182)
        Me.txtTDiscPer.Name = "txtTDiscPer"
        Me.txtTDiscPer.Size = New System.Drawing.Size(110, 22)
        Me.txtTDiscPer.TabIndex = 30
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(130, 182)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(110, 20)
        Me.Label12.TabIndex = 31
        Me.Label12.Text = "Item Disc %"
        '
        'txtIDiscPer
        '
        Me.txtIDiscPer.EntryNumber.DecimalLength = 2
        Me.txtIDiscPer.Location = New System.Drawing.Point(248, 182)
        Me.txtIDiscPer.Name = "txtIDiscPer"
        Me.txtIDiscPer.Size = New System.Drawing.Size(110, 22)
        Me.txtIDiscPer.TabIndex = 32
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(366, 182)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(110, 20)
        Me.Label14.TabIndex = 33
        Me.Label14.Text = "Tax Suff"
        '
        'txtTaxSuff
        '
        Me.txtTaxSuff.EntryNumber.DecimalLength = 2
        Me.txtTaxSuff.Location = New System.Drawing.Point(484, 182)
        Me.txtTaxSuff.Name = "txtTaxSuff"
        Me.txtTaxSuff.Size = New System.Drawing.Size(110, 22)
        Me.txtTaxSuff.TabIndex = 34
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(602, 182)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(110, 20)
        Me.Label31.TabIndex = 35
        Me.Label31.Text = "Item"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(12, 216)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(110, 20)
        Me.Label15.TabIndex = 36
        Me.Label15.Text = "GST"
        '
        'cboTaxPercent
        '
        Me.cboTaxPercent.Location = New System.Drawing.Point(130, 216)
        Me.cboTaxPercent.Name = "cboTaxPercent"
        Me.cboTaxPercent.Size = New System.Drawing.Size(160, 22)
        Me.cboTaxPercent.TabIndex = 37
        '
        'txtProductName
        '
        Me.txtProductName.Location = New System.Drawing.Point(298, 216)
        Me.txtProductName.Name = "txtProductName"
        Me.txtProductName.Size = New System.Drawing.Size(160, 22)
        Me.txtProductName.TabIndex = 38
        '
        'Panel3
        '
        Me.Panel3.Location = New System.Drawing.Point(466, 216)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(150, 30)
        Me.Panel3.TabIndex = 39
        '
        'txtTdiscAmt
        '
        Me.txtTdiscAmt.EntryNumber.DecimalLength = 2
        Me.txtTdiscAmt.Location = New System.Drawing.Point(624, 216)
        Me.txtTdiscAmt.Name = "txtTdiscAmt"
        Me.txtTdiscAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtTdiscAmt.TabIndex = 40
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(12, 250)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(110, 20)
        Me.Label16.TabIndex = 41
        Me.Label16.Text = "Disc Amount"
        '
        'txtTotDiscAmt
        '
        Me.txtTotDiscAmt.EntryNumber.DecimalLength = 2
        Me.txtTotDiscAmt.Location = New System.Drawing.Point(130, 250)
        Me.txtTotDiscAmt.Name = "txtTotDiscAmt"
        Me.txtTotDiscAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtTotDiscAmt.TabIndex = 42
        '
        'txtIDiscAmt
        '
        Me.txtIDiscAmt.EntryNumber.DecimalLength = 2
        Me.txtIDiscAmt.Location = New System.Drawing.Point(248, 250)
        Me.txtIDiscAmt.Name = "txtIDiscAmt"
        Me.txtIDiscAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtIDiscAmt.TabIndex = 43
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(366, 250)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(110, 20)
        Me.Label19.TabIndex = 44
        Me.Label19.Text = "Item Disc"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(484, 250)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(110, 20)
        Me.Label20.TabIndex = 45
        Me.Label20.Text = "Purchase Rate"
        '
        'txtPrate
        '
        Me.txtPrate.EntryNumber.DecimalLength = 2
        Me.txtPrate.Location = New System.Drawing.Point(602, 250)
        Me.txtPrate.Name = "txtPrate"
        Me.txtPrate.Size = New System.Drawing.Size(110, 22)
        Me.txtPrate.TabIndex = 46
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(12, 284)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(110, 20)
        Me.Label22.TabIndex = 47
        Me.Label22.Text = "Gross Amount"
        '
        'txtGrossAmt
        '
        Me.txtGrossAmt.EntryNumber.DecimalLength = 2
        Me.txtGrossAmt.Location = New System.Drawing.Point(130, 284)
        Me.txtGrossAmt.Name = "txtGrossAmt"
        Me.txtGrossAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtGrossAmt.TabIndex = 48
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(248, 284)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(110, 20)
        Me.Label33.TabIndex = 49
        Me.Label33.Text = "Taxable"
        '
        'txtTaxableAmt
        '
        Me.txtTaxableAmt.EntryNumber.DecimalLength = 2
        Me.txtTaxableAmt.Location = New System.Drawing.Point(366, 284)
        Me.txtTaxableAmt.Name = "txtTaxableAmt"
        Me.txtTaxableAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtTaxableAmt.TabIndex = 50
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(484, 284)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(110, 20)
        Me.Label34.TabIndex = 51
        Me.Label34.Text = "Net Amount"
        '
        'txtNetAmt
        '
        Me.txtNetAmt.EntryNumber.DecimalLength = 2
        Me.txtNetAmt.Location = New System.Drawing.Point(602, 284)
        Me.txtNetAmt.Name = "txtNetAmt"
        Me.txtNetAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtNetAmt.TabIndex = 52
        '
        'txtNetRate
        '
        Me.txtNetRate.EntryNumber.DecimalLength = 2
        Me.txtNetRate.Location = New System.Drawing.Point(12, 318)
        Me.txtNetRate.Name = "txtNetRate"
        Me.txtNetRate.Size = New System.Drawing.Size(110, 22)
        Me.txtNetRate.TabIndex = 53
        '
        'txtTaxAmt
        '
        Me.txtTaxAmt.EntryNumber.DecimalLength = 2
        Me.txtTaxAmt.Location = New System.Drawing.Point(130, 318)
        Me.txtTaxAmt.Name = "txtTaxAmt"
        Me.txtTaxAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtTaxAmt.TabIndex = 54
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(248, 318)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(110, 20)
        Me.Label36.TabIndex = 55
        Me.Label36.Text = "GST Amount"
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(366, 318)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(110, 20)
        Me.Label37.TabIndex = 56
        Me.Label37.Text = "Net Rate"
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(484, 318)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(110, 20)
        Me.Label38.TabIndex = 57
        Me.Label38.Text = "Amount"
        '
        'txtBillAmount
        '
        Me.txtBillAmount.EntryNumber.DecimalLength = 2
        Me.txtBillAmount.Location = New System.Drawing.Point(602, 318)
        Me.txtBillAmount.Name = "txtBillAmount"
        Me.txtBillAmount.Size = New System.Drawing.Size(110, 22)
        Me.txtBillAmount.TabIndex = 58
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(12, 352)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(110, 20)
        Me.Label39.TabIndex = 59
        Me.Label39.Text = "Expiry"
        '
        'TxtBoxMYr1
        '
        Me.TxtBoxMYr1.Location = New System.Drawing.Point(130, 352)
        Me.TxtBoxMYr1.Name = "TxtBoxMYr1"
        Me.TxtBoxMYr1.Size = New System.Drawing.Size(110, 22)
        Me.TxtBoxMYr1.TabIndex = 60
        '
        'btnFilter
        '
        Me.btnFilter.Location = New System.Drawing.Point(248, 352)
        Me.btnFilter.Name = "btnFilter"
        Me.btnFilter.Size = New System.Drawing.Size(90, 26)
        Me.btnFilter.TabIndex = 61
        Me.btnFilter.Text = "Filter"
        '
        'txtNCCDAmt
        '
        Me.txtNCCDAmt.EntryNumber.DecimalLength = 2
        Me.txtNCCDAmt.Location = New System.Drawing.Point(346, 352)
        Me.txtNCCDAmt.Name = "txtNCCDAmt"
        Me.txtNCCDAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtNCCDAmt.TabIndex = 62
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(464, 352)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 20)
        Me.Label1.TabIndex = 63
        Me.Label1.Text = "Cess %"
        '
        'txtCessPercent
        '
        Me.txtCessPercent.EntryNumber.DecimalLength = 2
        Me.txtCessPercent.Location = New System.Drawing.Point(582, 352)
        Me.txtCessPercent.Name = "txtCessPercent"
        Me.txtCessPercent.Size = New System.Drawing.Size(110, 22)
        Me.txtCessPercent.TabIndex = 64
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 386)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 20)
        Me.Label2.TabIndex = 65
        Me.Label2.Text = "GST %"
        '
        'TxtTaxPercent
        '
        Me.TxtTaxPercent.EntryNumber.DecimalLength = 2
        Me.TxtTaxPercent.Location = New System.Drawing.Point(130, 386)
        Me.TxtTaxPercent.Name = "TxtTaxPercent"
        Me.TxtTaxPercent.Size = New System.Drawing.Size(110, 22)
        Me.TxtTaxPercent.TabIndex = 66
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(248, 386)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(110, 20)
        Me.Label35.TabIndex = 67
        Me.Label35.Text = "Cess Amount"
        '
        'txtCessAmt
        '
        Me.txtCessAmt.EntryNumber.DecimalLength = 2
        Me.txtCessAmt.Location = New System.Drawing.Point(366, 386)
        Me.txtCessAmt.Name = "txtCessAmt"
        Me.txtCessAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtCessAmt.TabIndex = 68
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(484, 386)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 20)
        Me.Label4.TabIndex = 69
        Me.Label4.Text = "NCCD %"
        '
        'txtNCCDpercent
        '
        Me.txtNCCDpercent.EntryNumber.DecimalLength = 2
        Me.txtNCCDpercent.Location = New System.Drawing.Point(602, 386)
        Me.txtNCCDpercent.Name = "txtNCCDpercent"
        Me.txtNCCDpercent.Size = New System.Drawing.Size(110, 22)
        Me.txtNCCDpercent.TabIndex = 70
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 420)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 20)
        Me.Label6.TabIndex = 71
        Me.Label6.Text = "NCCD Amount"
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(130, 420)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(110, 20)
        Me.Label41.TabIndex = 72
        Me.Label41.Text = "Addl Cess Rate"
        '
        'txtAddlCessRt
        '
        Me.txtAddlCessRt.EntryNumber.DecimalLength = 2
        Me.txtAddlCessRt.Location = New System.Drawing.Point(248, 420)
        Me.txtAddlCessRt.Name = "txtAddlCessRt"
        Me.txtAddlCessRt.Size = New System.Drawing.Size(110, 22)
        Me.txtAddlCessRt.TabIndex = 73
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(366, 420)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(110, 20)
        Me.Label10.TabIndex = 74
        Me.Label10.Text = "Addl Cess Amount"
        '
        'txtAddlCessAmt
        '
        Me.txtAddlCessAmt.EntryNumber.DecimalLength = 2
        Me.txtAddlCessAmt.Location = New System.Drawing.Point(484, 420)
        Me.txtAddlCessAmt.Name = "txtAddlCessAmt"
        Me.txtAddlCessAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtAddlCessAmt.TabIndex = 75
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(602, 420)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(110, 20)
        Me.Label11.TabIndex = 76
        Me.Label11.Text = "Bin"
        '
        'CboBin
        '
        Me.CboBin.Location = New System.Drawing.Point(12, 454)
        Me.CboBin.Name = "CboBin"
        Me.CboBin.Size = New System.Drawing.Size(160, 22)
        Me.CboBin.TabIndex = 77
        '
        'DataGridView1
        '
        Me.DataGridView1.Location = New System.Drawing.Point(12, 488)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(780, 180)
        Me.DataGridView1.TabIndex = 78
        '
        'frmOpenStockMedicine
        '
        Me.ClientSize = New System.Drawing.Size(812, 716)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtBatch)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.txtQty)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.txtMrpAll)
        Me.Controls.Add(Me.txtBillRate)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.txtSplDiscAmt)
        Me.Controls.Add(Me.txtTradeRate)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Panel13)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.lblUnit)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.lblSaleUnit)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnFind)
        Me.Controls.Add(Me.btnItem)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtFree)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtTotQty)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtTDiscPer)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtIDiscPer)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtTaxSuff)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.cboTaxPercent)
        Me.Controls.Add(Me.txtProductName)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.txtTdiscAmt)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtTotDiscAmt)
        Me.Controls.Add(Me.txtIDiscAmt)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.txtPrate)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.txtGrossAmt)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.txtTaxableAmt)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.txtNetAmt)
        Me.Controls.Add(Me.txtNetRate)
        Me.Controls.Add(Me.txtTaxAmt)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.txtBillAmount)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.TxtBoxMYr1)
        Me.Controls.Add(Me.btnFilter)
        Me.Controls.Add(Me.txtNCCDAmt)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtCessPercent)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtTaxPercent)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.txtCessAmt)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtNCCDpercent)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.txtAddlCessRt)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtAddlCessAmt)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.CboBin)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "frmOpenStockMedicine"
        Me.Text = "frmOpenStockMedicine"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
