Namespace HisabGST
Partial Class SalesOrderTranGST
    Inherits HisabSys.oFormBase

    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents Panel13 As HisabSys.Controls.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents cboTaxPercent As HisabSys.Controls.CboBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtTdiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtBillAmount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTotDiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtIDiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTaxAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNetRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNetTradeRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNetAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents TxtTaxPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtGrossAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents TxtTaxableAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents txtRemarks As HisabSys.Controls.TxtBox
    Friend WithEvents btnPurchase As HisabSys.Controls.xButton
    Friend WithEvents txtMyBatch As HisabSys.Controls.TxtBox
    Friend WithEvents btnItem As HisabSys.Controls.xButton
    Friend WithEvents txtProductName As HisabSys.Controls.TxtBox
    Friend WithEvents TxtExtraDiscount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTDiscPer As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtIDiscPer As HisabSys.Controls.TxtBoxNum
    Friend WithEvents dtExpDt As HisabSys.Controls.TxtBoxMYr
    Friend WithEvents txtFree As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtMrpAll As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtBillRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtBatch As HisabSys.Controls.TxtBox
    Friend WithEvents txtTotQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents txtCessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNccdAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNccdPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTaxSuff As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtCessPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents LabelBatch As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents lblRemarks As Label

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.Panel13 = New HisabSys.Controls.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.cboTaxPercent = New HisabSys.Controls.CboBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txtTdiscAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtBillAmount = New HisabSys.Controls.TxtBoxNum()
        Me.txtTotDiscAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtIDiscAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtTaxAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtNetRate = New HisabSys.Controls.TxtBoxNum()
        Me.txtNetTradeRate = New HisabSys.Controls.TxtBoxNum()
        Me.txtNetAmt = New HisabSys.Controls.TxtBoxNum()
        Me.TxtTaxPercent = New HisabSys.Controls.TxtBoxNum()
        Me.txtGrossAmt = New HisabSys.Controls.TxtBoxNum()
        Me.TxtTaxableAmt = New HisabSys.Controls.TxtBoxNum()
        Me.DataGridView1 = New HisabSys.Controls.DataGridView()
        Me.txtRemarks = New HisabSys.Controls.TxtBox()
        Me.btnPurchase = New HisabSys.Controls.xButton()
        Me.txtMyBatch = New HisabSys.Controls.TxtBox()
        Me.btnItem = New HisabSys.Controls.xButton()
        Me.txtProductName = New HisabSys.Controls.TxtBox()
        Me.TxtExtraDiscount = New HisabSys.Controls.TxtBoxNum()
        Me.txtTDiscPer = New HisabSys.Controls.TxtBoxNum()
        Me.txtIDiscPer = New HisabSys.Controls.TxtBoxNum()
        Me.dtExpDt = New HisabSys.Controls.TxtBoxMYr()
        Me.txtFree = New HisabSys.Controls.TxtBoxNum()
        Me.txtQty = New HisabSys.Controls.TxtBoxNum()
        Me.txtMrpAll = New HisabSys.Controls.TxtBoxNum()
        Me.txtBillRate = New HisabSys.Controls.TxtBoxNum()
        Me.txtBatch = New HisabSys.Controls.TxtBox()
        Me.txtTotQty = New HisabSys.Controls.TxtBoxNum()
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.txtCessAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtNccdAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtNccdPercent = New HisabSys.Controls.TxtBoxNum()
        Me.txtTaxSuff = New HisabSys.Controls.TxtBoxNum()
        Me.txtCessPercent = New HisabSys.Controls.TxtBoxNum()
        Me.LabelBatch = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblRemarks = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.lblBillRate = New System.Windows.Forms.Label()
        Me.lblUnit = New HisabSys.Controls.LabelSp()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.lblBin = New HisabSys.Controls.LabelSp()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtAddlCessAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtAddlCessRt = New HisabSys.Controls.TxtBoxNum()
        Me.SuspendLayout()
        '
        'RecNavigator1
        '
        Me.RecNavigator1.Location = New System.Drawing.Point(12, 12)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 0
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        '
        'Panel13
        '
        Me.Panel13.Location = New System.Drawing.Point(328, 12)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(150, 30)
        Me.Panel13.TabIndex = 1
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(486, 12)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(90, 26)
        Me.btnExit.TabIndex = 2
        Me.btnExit.Text = "&Exit"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(584, 12)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(90, 26)
        Me.btnDelete.TabIndex = 3
        Me.btnDelete.Text = "&Delete"
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(682, 12)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(90, 26)
        Me.btnEdit.TabIndex = 4
        Me.btnEdit.Text = "&Edit"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(12, 46)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(90, 26)
        Me.btnAdd.TabIndex = 5
        Me.btnAdd.Text = "&Add"
        '
        'cboTaxPercent
        '
        Me.cboTaxPercent.Location = New System.Drawing.Point(110, 46)
        Me.cboTaxPercent.Name = "cboTaxPercent"
        Me.cboTaxPercent.Size = New System.Drawing.Size(160, 22)
        Me.cboTaxPercent.TabIndex = 6
        '
        'Panel3
        '
        Me.Panel3.Location = New System.Drawing.Point(278, 46)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(150, 30)
        Me.Panel3.TabIndex = 7
        '
        'txtTdiscAmt
        '
        Me.txtTdiscAmt.EntryNumber.DecimalLength = 2
        Me.txtTdiscAmt.Location = New System.Drawing.Point(436, 46)
        Me.txtTdiscAmt.Name = "txtTdiscAmt"
        Me.txtTdiscAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtTdiscAmt.TabIndex = 8
        '
        'txtBillAmount
        '
        Me.txtBillAmount.EntryNumber.DecimalLength = 2
        Me.txtBillAmount.Location = New System.Drawing.Point(554, 46)
        Me.txtBillAmount.Name = "txtBillAmount"
        Me.txtBillAmount.Size = New System.Drawing.Size(110, 22)
        Me.txtBillAmount.TabIndex = 9
        '
        'txtTotDiscAmt
        '
        Me.txtTotDiscAmt.EntryNumber.DecimalLength = 2
        Me.txtTotDiscAmt.Location = New System.Drawing.Point(672, 46)
        Me.txtTotDiscAmt.Name = "txtTotDiscAmt"
        Me.txtTotDiscAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtTotDiscAmt.TabIndex = 10
        '
        'txtIDiscAmt
        '
        Me.txtIDiscAmt.EntryNumber.DecimalLength = 2
        Me.txtIDiscAmt.Location = New System.Drawing.Point(12, 80)
        Me.txtIDiscAmt.Name = "txtIDiscAmt"
        Me.txtIDiscAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtIDiscAmt.TabIndex = 11
        '
        'txtTaxAmt
        '
        Me.txtTaxAmt.EntryNumber.DecimalLength = 2
        Me.txtTaxAmt.Location = New System.Drawing.Point(130, 80)
        Me.txtTaxAmt.Name = "txtTaxAmt"
        Me.txtTaxAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtTaxAmt.TabIndex = 12
        '
        'txtNetRate
        '
        Me.txtNetRate.EntryNumber.DecimalLength = 2
        Me.txtNetRate.Location = New System.Drawing.Point(248, 80)
        Me.txtNetRate.Name = "txtNetRate"
        Me.txtNetRate.Size = New System.Drawing.Size(110, 22)
        Me.txtNetRate.TabIndex = 13
        '
        'txtNetTradeRate
        '
        Me.txtNetTradeRate.EntryNumber.DecimalLength = 2
        Me.txtNetTradeRate.Location = New System.Drawing.Point(366, 80)
        Me.txtNetTradeRate.Name = "txtNetTradeRate"
        Me.txtNetTradeRate.Size = New System.Drawing.Size(110, 22)
        Me.txtNetTradeRate.TabIndex = 14
        '
        'txtNetAmt
        '
        Me.txtNetAmt.EntryNumber.DecimalLength = 2
        Me.txtNetAmt.Location = New System.Drawing.Point(484, 80)
        Me.txtNetAmt.Name = "txtNetAmt"
        Me.txtNetAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtNetAmt.TabIndex = 15
        '
        'TxtTaxPercent
        '
        Me.TxtTaxPercent.EntryNumber.DecimalLength = 2
        Me.TxtTaxPercent.Location = New System.Drawing.Point(602, 80)
        Me.TxtTaxPercent.Name = "TxtTaxPercent"
        Me.TxtTaxPercent.Size = New System.Drawing.Size(110, 22)
        Me.TxtTaxPercent.TabIndex = 16
        '
        'txtGrossAmt
        '
        Me.txtGrossAmt.EntryNumber.DecimalLength = 2
        Me.txtGrossAmt.Location = New System.Drawing.Point(12, 114)
        Me.txtGrossAmt.Name = "txtGrossAmt"
        Me.txtGrossAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtGrossAmt.TabIndex = 17
        '
        'TxtTaxableAmt
        '
        Me.TxtTaxableAmt.EntryNumber.DecimalLength = 2
        Me.TxtTaxableAmt.Location = New System.Drawing.Point(130, 114)
        Me.TxtTaxableAmt.Name = "TxtTaxableAmt"
        Me.TxtTaxableAmt.Size = New System.Drawing.Size(110, 22)
        Me.TxtTaxableAmt.TabIndex = 18
        '
        'txtRemarks
        '
        Me.txtRemarks.Location = New System.Drawing.Point(248, 114)
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(160, 22)
        Me.txtRemarks.TabIndex = 19
        '
        'btnPurchase
        '
        Me.btnPurchase.Location = New System.Drawing.Point(416, 114)
        Me.btnPurchase.Name = "btnPurchase"
        Me.btnPurchase.Size = New System.Drawing.Size(30, 22)
        Me.btnPurchase.TabIndex = 20
        Me.btnPurchase.Text = "Purchase"
        '
        'txtMyBatch
        '
        Me.txtMyBatch.Location = New System.Drawing.Point(454, 114)
        Me.txtMyBatch.Name = "txtMyBatch"
        Me.txtMyBatch.Size = New System.Drawing.Size(160, 22)
        Me.txtMyBatch.TabIndex = 21
        '
        'btnItem
        '
        Me.btnItem.Location = New System.Drawing.Point(622, 114)
        Me.btnItem.Name = "btnItem"
        Me.btnItem.Size = New System.Drawing.Size(30, 22)
        Me.btnItem.TabIndex = 22
        Me.btnItem.Text = "Item"
        '
        'txtProductName
        '
        Me.txtProductName.Location = New System.Drawing.Point(12, 148)
        Me.txtProductName.Name = "txtProductName"
        Me.txtProductName.Size = New System.Drawing.Size(160, 22)
        Me.txtProductName.TabIndex = 23
        '
        'TxtExtraDiscount
        '
        Me.TxtExtraDiscount.EntryNumber.DecimalLength = 2
        Me.TxtExtraDiscount.Location = New System.Drawing.Point(180, 148)
        Me.TxtExtraDiscount.Name = "TxtExtraDiscount"
        Me.TxtExtraDiscount.Size = New System.Drawing.Size(110, 22)
        Me.TxtExtraDiscount.TabIndex = 24
        '
        'txtTDiscPer
        '
        Me.txtTDiscPer.EntryNumber.DecimalLength = 2
        Me.txtTDiscPer.Location = New System.Drawing.Point(298, 148)
        Me.txtTDiscPer.Name = "txtTDiscPer"
        Me.txtTDiscPer.Size = New System.Drawing.Size(110, 22)
        Me.txtTDiscPer.TabIndex = 25
        '
        'txtIDiscPer
        '
        Me.txtIDiscPer.EntryNumber.DecimalLength = 2
        Me.txtIDiscPer.Location = New System.Drawing.Point(416, 148)
        Me.txtIDiscPer.Name = "txtIDiscPer"
        Me.txtIDiscPer.Size = New System.Drawing.Size(110, 22)
        Me.txtIDiscPer.TabIndex = 26
        '
        'dtExpDt
        '
        Me.dtExpDt.Location = New System.Drawing.Point(534, 148)
        Me.dtExpDt.Name = "dtExpDt"
        Me.dtExpDt.Size = New System.Drawing.Size(110, 22)
        Me.dtExpDt.TabIndex = 27
        '
        'txtFree
        '
        Me.txtFree.Location = New System.Drawing.Point(652, 148)
        Me.txtFree.Name = "txtFree"
        Me.txtFree.Size = New System.Drawing.Size(110, 22)
        Me.txtFree.TabIndex = 28
        '
        'txtQty
        '
        Me.txtQty.Location = New System.Drawing.Point(12, 182)
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(110, 22)
        Me.txtQty.TabIndex = 29
        '
        'txtMrpAll
        '
        Me.txtMrpAll.EntryNumber.DecimalLength = 2
        Me.txtMrpAll.Location = New System.Drawing.Point(130, 182)
        Me.txtMrpAll.Name = "txtMrpAll"
        Me.txtMrpAll.Size = New System.Drawing.Size(110, 22)
        Me.txtMrpAll.TabIndex = 30
        '
        'txtBillRate
        '
        Me.txtBillRate.Location = New System.Drawing.Point(248, 182)
        Me.txtBillRate.Name = "txtBillRate"
        Me.txtBillRate.Size = New System.Drawing.Size(110, 22)
        Me.txtBillRate.TabIndex = 31
        '
        'txtBatch
        '
        Me.txtBatch.Location = New System.Drawing.Point(366, 182)
        Me.txtBatch.Name = "txtBatch"
        Me.txtBatch.Size = New System.Drawing.Size(160, 22)
        Me.txtBatch.TabIndex = 32
        '
        'txtTotQty
        '
        Me.txtTotQty.Location = New System.Drawing.Point(534, 182)
        Me.txtTotQty.Name = "txtTotQty"
        Me.txtTotQty.Size = New System.Drawing.Size(110, 22)
        Me.txtTotQty.TabIndex = 33
        '
        'txtCessAmt
        '
        Me.txtCessAmt.EntryNumber.DecimalLength = 2
        Me.txtCessAmt.Location = New System.Drawing.Point(652, 182)
        Me.txtCessAmt.Name = "txtCessAmt"
        Me.txtCessAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtCessAmt.TabIndex = 34
        '
        'txtNccdAmt
        '
        Me.txtNccdAmt.EntryNumber.DecimalLength = 2
        Me.txtNccdAmt.Location = New System.Drawing.Point(12, 216)
        Me.txtNccdAmt.Name = "txtNccdAmt"
        Me.txtNccdAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtNccdAmt.TabIndex = 35
        '
        'txtNccdPercent
        '
        Me.txtNccdPercent.EntryNumber.DecimalLength = 2
        Me.txtNccdPercent.Location = New System.Drawing.Point(130, 216)
        Me.txtNccdPercent.Name = "txtNccdPercent"
        Me.txtNccdPercent.Size = New System.Drawing.Size(110, 22)
        Me.txtNccdPercent.TabIndex = 36
        '
        'txtTaxSuff
        '
        Me.txtTaxSuff.EntryNumber.DecimalLength = 2
        Me.txtTaxSuff.Location = New System.Drawing.Point(248, 216)
        Me.txtTaxSuff.Name = "txtTaxSuff"
        Me.txtTaxSuff.Size = New System.Drawing.Size(110, 22)
        Me.txtTaxSuff.TabIndex = 37
        '
        'txtCessPercent
        '
        Me.txtCessPercent.EntryNumber.DecimalLength = 2
        Me.txtCessPercent.Location = New System.Drawing.Point(366, 216)
        Me.txtCessPercent.Name = "txtCessPercent"
        Me.txtCessPercent.Size = New System.Drawing.Size(110, 22)
        Me.txtCessPercent.TabIndex = 38
        '
        'LabelBatch
        '
        Me.LabelBatch.Location = New System.Drawing.Point(484, 216)
        Me.LabelBatch.Name = "LabelBatch"
        Me.LabelBatch.Size = New System.Drawing.Size(110, 20)
        Me.LabelBatch.TabIndex = 39
        Me.LabelBatch.Text = "Batch"
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(602, 216)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(110, 20)
        Me.Label29.TabIndex = 40
        Me.Label29.Text = "Trade Disc"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(12, 250)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(110, 20)
        Me.Label8.TabIndex = 41
        Me.Label8.Text = "Free"
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(130, 250)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(110, 20)
        Me.Label32.TabIndex = 42
        Me.Label32.Text = "MRP"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(248, 250)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 20)
        Me.Label7.TabIndex = 43
        Me.Label7.Text = "Quantity"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(366, 250)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(110, 20)
        Me.Label13.TabIndex = 44
        Me.Label13.Text = "Extra Disc"
        '
        'lblRemarks
        '
        Me.lblRemarks.Location = New System.Drawing.Point(484, 250)
        Me.lblRemarks.Name = "lblRemarks"
        Me.lblRemarks.Size = New System.Drawing.Size(110, 20)
        Me.lblRemarks.TabIndex = 45
        Me.lblRemarks.Text = "Remarks"
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(602, 250)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(110, 20)
        Me.Label38.TabIndex = 46
        Me.Label38.Text = "My Batch"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(12, 284)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(110, 20)
        Me.Label10.TabIndex = 47
        Me.Label10.Text = "Expiry"
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(130, 284)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(110, 20)
        Me.Label39.TabIndex = 48
        Me.Label39.Text = "Item"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(248, 284)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(110, 20)
        Me.Label9.TabIndex = 49
        Me.Label9.Text = "Item Disc %"
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(366, 284)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(110, 20)
        Me.Label40.TabIndex = 50
        Me.Label40.Text = "Cess Amount"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(484, 284)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 20)
        Me.Label5.TabIndex = 51
        Me.Label5.Text = "NCCD %"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(602, 284)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(110, 20)
        Me.Label26.TabIndex = 52
        Me.Label26.Text = "Cess %"
        '
        'lblBillRate
        '
        Me.lblBillRate.Location = New System.Drawing.Point(12, 318)
        Me.lblBillRate.Name = "lblBillRate"
        Me.lblBillRate.Size = New System.Drawing.Size(110, 20)
        Me.lblBillRate.TabIndex = 53
        Me.lblBillRate.Text = "Bill Rate"
        '
        'lblUnit
        '
        Me.lblUnit.Location = New System.Drawing.Point(130, 318)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(110, 20)
        Me.lblUnit.TabIndex = 54
        Me.lblUnit.Text = "Unit"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(248, 318)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 20)
        Me.Label6.TabIndex = 55
        Me.Label6.Text = "Taxable"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(366, 318)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 20)
        Me.Label2.TabIndex = 56
        Me.Label2.Text = "Gross Amount"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(484, 318)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(110, 20)
        Me.Label20.TabIndex = 57
        Me.Label20.Text = "Net Rate"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(602, 318)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(110, 20)
        Me.Label23.TabIndex = 58
        Me.Label23.Text = "Tax Suff"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 352)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 20)
        Me.Label4.TabIndex = 59
        Me.Label4.Text = "GST %"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(130, 352)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 20)
        Me.Label1.TabIndex = 60
        Me.Label1.Text = "Net Trade Rate"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(248, 352)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(110, 20)
        Me.Label24.TabIndex = 61
        Me.Label24.Text = "NCCD Amount"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(366, 352)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(110, 20)
        Me.Label12.TabIndex = 62
        Me.Label12.Text = "GST Amount"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(484, 352)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(110, 20)
        Me.Label25.TabIndex = 63
        Me.Label25.Text = "Net Amount"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(602, 352)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(110, 20)
        Me.Label17.TabIndex = 64
        Me.Label17.Text = "Disc Amount"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(12, 386)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(110, 20)
        Me.Label18.TabIndex = 65
        Me.Label18.Text = "Item Disc"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(130, 386)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(110, 20)
        Me.Label30.TabIndex = 66
        Me.Label30.Text = "Trade Disc %"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(248, 386)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(110, 20)
        Me.Label11.TabIndex = 67
        Me.Label11.Text = "Amount"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(366, 386)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(110, 20)
        Me.Label28.TabIndex = 68
        Me.Label28.Text = "Total Qty"
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(484, 386)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(110, 20)
        Me.Label35.TabIndex = 69
        Me.Label35.Text = "GST"
        '
        'lblBin
        '
        Me.lblBin.Location = New System.Drawing.Point(602, 386)
        Me.lblBin.Name = "lblBin"
        Me.lblBin.Size = New System.Drawing.Size(110, 20)
        Me.lblBin.TabIndex = 70
        Me.lblBin.Text = "Bin"
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(12, 420)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(110, 20)
        Me.Label37.TabIndex = 71
        Me.Label37.Text = "Addl Cess Amount"
        '
        'txtAddlCessAmt
        '
        Me.txtAddlCessAmt.EntryNumber.DecimalLength = 2
        Me.txtAddlCessAmt.Location = New System.Drawing.Point(130, 420)
        Me.txtAddlCessAmt.Name = "txtAddlCessAmt"
        Me.txtAddlCessAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtAddlCessAmt.TabIndex = 72
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(248, 420)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(110, 20)
        Me.Label41.TabIndex = 73
        Me.Label41.Text = "Addl Cess Rate"
        '
        'txtAddlCessRt
        '
        Me.txtAddlCessRt.EntryNumber.DecimalLength = 2
        Me.txtAddlCessRt.Location = New System.Drawing.Point(366, 420)
        Me.txtAddlCessRt.Name = "txtAddlCessRt"
        Me.txtAddlCessRt.Size = New System.Drawing.Size(110, 22)
        Me.txtAddlCessRt.TabIndex = 74
        '
        'DataGridView1
        '
        Me.DataGridView1.Location = New System.Drawing.Point(12, 454)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(780, 180)
        Me.DataGridView1.TabIndex = 75
        '
        'SalesOrderTranGST
        '
        Me.ClientSize = New System.Drawing.Size(812, 682)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.Panel13)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.cboTaxPercent)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.txtTdiscAmt)
        Me.Controls.Add(Me.txtBillAmount)
        Me.Controls.Add(Me.txtTotDiscAmt)
        Me.Controls.Add(Me.txtIDiscAmt)
        Me.Controls.Add(Me.txtTaxAmt)
        Me.Controls.Add(Me.txtNetRate)
        Me.Controls.Add(Me.txtNetTradeRate)
        Me.Controls.Add(Me.txtNetAmt)
        Me.Controls.Add(Me.TxtTaxPercent)
        Me.Controls.Add(Me.txtGrossAmt)
        Me.Controls.Add(Me.TxtTaxableAmt)
        Me.Controls.Add(Me.txtRemarks)
        Me.Controls.Add(Me.btnPurchase)
        Me.Controls.Add(Me.txtMyBatch)
        Me.Controls.Add(Me.btnItem)
        Me.Controls.Add(Me.txtProductName)
        Me.Controls.Add(Me.TxtExtraDiscount)
        Me.Controls.Add(Me.txtTDiscPer)
        Me.Controls.Add(Me.txtIDiscPer)
        Me.Controls.Add(Me.dtExpDt)
        Me.Controls.Add(Me.txtFree)
        Me.Controls.Add(Me.txtQty)
        Me.Controls.Add(Me.txtMrpAll)
        Me.Controls.Add(Me.txtBillRate)
        Me.Controls.Add(Me.txtBatch)
        Me.Controls.Add(Me.txtTotQty)
        Me.Controls.Add(Me.txtCessAmt)
        Me.Controls.Add(Me.txtNccdAmt)
        Me.Controls.Add(Me.txtNccdPercent)
        Me.Controls.Add(Me.txtTaxSuff)
        Me.Controls.Add(Me.txtCessPercent)
        Me.Controls.Add(Me.LabelBatch)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lblRemarks)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.lblBillRate)
        Me.Controls.Add(Me.lblUnit)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.lblBin)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.txtAddlCessAmt)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.txtAddlCessRt)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "SalesOrderTranGST"
        Me.Text = "SalesOrderTranGST"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
