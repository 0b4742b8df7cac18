Namespace HisabGST
Partial Class frmPurRetuTranWholesaleGST
    Inherits HisabSys.oFormBase

    Friend WithEvents txtBatch As HisabSys.Controls.TxtBox
    Friend WithEvents Label28 As HisabSys.Controls.LabelSp
    Friend WithEvents Label30 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTotQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label29 As HisabSys.Controls.LabelSp
    Friend WithEvents txtBillRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents Panel13 As HisabSys.Controls.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents lblUnit As HisabSys.Controls.LabelSp
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents Panel3 As HisabSys.Controls.Panel
    Friend WithEvents TxtTaxPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNetAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label1 As HisabSys.Controls.LabelSp
    Friend WithEvents txtNetRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTaxAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label25 As HisabSys.Controls.LabelSp
    Friend WithEvents Label18 As HisabSys.Controls.LabelSp
    Friend WithEvents Label17 As HisabSys.Controls.LabelSp
    Friend WithEvents txtBillAmount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label23 As HisabSys.Controls.LabelSp
    Friend WithEvents TxtTaxableAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents txtGrossAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label6 As HisabSys.Controls.LabelSp
    Friend WithEvents txtMrpAll As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label32 As HisabSys.Controls.LabelSp
    Friend WithEvents txtNetTradeRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label4 As HisabSys.Controls.LabelSp
    Friend WithEvents Label7 As HisabSys.Controls.LabelSp
    Friend WithEvents txtQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label8 As HisabSys.Controls.LabelSp
    Friend WithEvents txtFree As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTotDiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label20 As HisabSys.Controls.LabelSp
    Friend WithEvents dtExpDt As HisabSys.Controls.TxtBoxMYr
    Friend WithEvents Label12 As HisabSys.Controls.LabelSp
    Friend WithEvents txtIDiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtIDiscPer As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label10 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTdiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label11 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTDiscPer As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label9 As HisabSys.Controls.LabelSp
    Friend WithEvents TxtExtraDiscount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label13 As HisabSys.Controls.LabelSp
    Friend WithEvents txtProductName As HisabSys.Controls.TxtBox
    Friend WithEvents btnItem As HisabSys.Controls.xButton
    Friend WithEvents txtMyBatch As HisabSys.Controls.TxtBox
    Friend WithEvents lblMyBatch As HisabSys.Controls.LabelSp
    Friend WithEvents PanelPurchase As HisabSys.Controls.Panel

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.txtBatch = New HisabSys.Controls.TxtBox()
        Me.Label28 = New HisabSys.Controls.LabelSp()
        Me.Label30 = New HisabSys.Controls.LabelSp()
        Me.txtTotQty = New HisabSys.Controls.TxtBoxNum()
        Me.Label29 = New HisabSys.Controls.LabelSp()
        Me.txtBillRate = New HisabSys.Controls.TxtBoxNum()
        Me.Label5 = New HisabSys.Controls.LabelSp()
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.Panel13 = New HisabSys.Controls.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.DataGridView1 = New HisabSys.Controls.DataGridView()
        Me.lblUnit = New HisabSys.Controls.LabelSp()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.Panel3 = New HisabSys.Controls.Panel()
        Me.TxtTaxPercent = New HisabSys.Controls.TxtBoxNum()
        Me.txtNetAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label1 = New HisabSys.Controls.LabelSp()
        Me.txtNetRate = New HisabSys.Controls.TxtBoxNum()
        Me.txtTaxAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label25 = New HisabSys.Controls.LabelSp()
        Me.Label18 = New HisabSys.Controls.LabelSp()
        Me.Label17 = New HisabSys.Controls.LabelSp()
        Me.txtBillAmount = New HisabSys.Controls.TxtBoxNum()
        Me.Label23 = New HisabSys.Controls.LabelSp()
        Me.TxtTaxableAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.txtGrossAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label6 = New HisabSys.Controls.LabelSp()
        Me.txtMrpAll = New HisabSys.Controls.TxtBoxNum()
        Me.Label32 = New HisabSys.Controls.LabelSp()
        Me.txtNetTradeRate = New HisabSys.Controls.TxtBoxNum()
        Me.Label4 = New HisabSys.Controls.LabelSp()
        Me.Label7 = New HisabSys.Controls.LabelSp()
        Me.txtQty = New HisabSys.Controls.TxtBoxNum()
        Me.Label8 = New HisabSys.Controls.LabelSp()
        Me.txtFree = New HisabSys.Controls.TxtBoxNum()
        Me.txtTotDiscAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label20 = New HisabSys.Controls.LabelSp()
        Me.dtExpDt = New HisabSys.Controls.TxtBoxMYr()
        Me.Label12 = New HisabSys.Controls.LabelSp()
        Me.txtIDiscAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtIDiscPer = New HisabSys.Controls.TxtBoxNum()
        Me.Label10 = New HisabSys.Controls.LabelSp()
        Me.txtTdiscAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label11 = New HisabSys.Controls.LabelSp()
        Me.txtTDiscPer = New HisabSys.Controls.TxtBoxNum()
        Me.Label9 = New HisabSys.Controls.LabelSp()
        Me.TxtExtraDiscount = New HisabSys.Controls.TxtBoxNum()
        Me.Label13 = New HisabSys.Controls.LabelSp()
        Me.txtProductName = New HisabSys.Controls.TxtBox()
        Me.btnItem = New HisabSys.Controls.xButton()
        Me.txtMyBatch = New HisabSys.Controls.TxtBox()
        Me.lblMyBatch = New HisabSys.Controls.LabelSp()
        Me.PanelPurchase = New HisabSys.Controls.Panel()
        Me.txtTdisP = New HisabSys.Controls.TxtBoxNum()
        Me.Label16 = New HisabSys.Controls.LabelSp()
        Me.Label19 = New HisabSys.Controls.LabelSp()
        Me.txtIdisP = New HisabSys.Controls.TxtBoxNum()
        Me.Label21 = New HisabSys.Controls.LabelSp()
        Me.txtLotP = New HisabSys.Controls.TxtBox()
        Me.Label27 = New HisabSys.Controls.LabelSp()
        Me.cboTaxPercent = New HisabSys.Controls.CboBox()
        Me.Label31 = New HisabSys.Controls.LabelSp()
        Me.cboRemarks = New HisabSys.Controls.CboBox()
        Me.chkAllStock = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New HisabSys.Controls.Panel()
        Me.TxtBox1 = New HisabSys.Controls.TxtBox()
        Me.TxtBoxNum1 = New HisabSys.Controls.TxtBoxNum()
        Me.Label33 = New HisabSys.Controls.LabelSp()
        Me.Label34 = New HisabSys.Controls.LabelSp()
        Me.TxtBoxNum2 = New HisabSys.Controls.TxtBoxNum()
        Me.Label35 = New HisabSys.Controls.LabelSp()
        Me.Panel4 = New HisabSys.Controls.Panel()
        Me.txtInvoiceNo = New HisabSys.Controls.TxtBox()
        Me.Label36 = New HisabSys.Controls.LabelSp()
        Me.Label38 = New HisabSys.Controls.LabelSp()
        Me.dtJournalDt = New HisabSys.Controls.TxtBoxDt()
        Me.Label37 = New HisabSys.Controls.LabelSp()
        Me.cboPreGST = New HisabSys.Controls.CboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtCessPercent = New HisabSys.Controls.TxtBoxNum()
        Me.txtNccdPercent = New HisabSys.Controls.TxtBoxNum()
        Me.lblCST = New HisabSys.Controls.LabelSp()
        Me.txtTaxSuff = New HisabSys.Controls.TxtBoxNum()
        Me.Label24 = New HisabSys.Controls.LabelSp()
        Me.txtNccdAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtCessAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Panel1 = New HisabSys.Controls.Panel()
        Me.Label3 = New HisabSys.Controls.LabelSp()
        Me.txtTotNet = New HisabSys.Controls.TxtBoxNum()
        Me.Label14 = New HisabSys.Controls.LabelSp()
        Me.txtTotTrade = New HisabSys.Controls.TxtBoxNum()
        Me.Label15 = New HisabSys.Controls.LabelSp()
        Me.txtTotMRP = New HisabSys.Controls.TxtBoxNum()
        Me.txtPrate = New HisabSys.Controls.TxtBoxNum()
        Me.Label40 = New HisabSys.Controls.LabelSp()
        Me.LabelSp1 = New HisabSys.Controls.LabelSp()
        Me.TxtConvertion = New HisabSys.Controls.TxtBoxNum()
        Me.lblUnitDescription = New HisabSys.Controls.LabelSp()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtAddlCessRt = New HisabSys.Controls.TxtBoxNum()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtAddlCessAmt = New HisabSys.Controls.TxtBoxNum()
        Me.SuspendLayout()
        '
        'txtBatch
        '
        Me.txtBatch.Location = New System.Drawing.Point(12, 12)
        Me.txtBatch.Name = "txtBatch"
        Me.txtBatch.Size = New System.Drawing.Size(160, 22)
        Me.txtBatch.TabIndex = 0
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(180, 12)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(110, 20)
        Me.Label28.TabIndex = 1
        Me.Label28.Text = "Batch"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(298, 12)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(110, 20)
        Me.Label30.TabIndex = 2
        Me.Label30.Text = "Total Qty"
        '
        'txtTotQty
        '
        Me.txtTotQty.Location = New System.Drawing.Point(416, 12)
        Me.txtTotQty.Name = "txtTotQty"
        Me.txtTotQty.Size = New System.Drawing.Size(110, 22)
        Me.txtTotQty.TabIndex = 3
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(534, 12)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(110, 20)
        Me.Label29.TabIndex = 4
        Me.Label29.Text = "Rate"
        '
        'txtBillRate
        '
        Me.txtBillRate.Location = New System.Drawing.Point(652, 12)
        Me.txtBillRate.Name = "txtBillRate"
        Me.txtBillRate.Size = New System.Drawing.Size(110, 22)
        Me.txtBillRate.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 46)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 20)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "GST %"
        '
        'Panel13
        '
        Me.Panel13.Location = New System.Drawing.Point(130, 46)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(150, 30)
        Me.Panel13.TabIndex = 7
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(288, 46)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(90, 26)
        Me.btnExit.TabIndex = 8
        Me.btnExit.Text = "&Exit"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(386, 46)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(90, 26)
        Me.btnDelete.TabIndex = 9
        Me.btnDelete.Text = "&Delete"
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(484, 46)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(90, 26)
        Me.btnEdit.TabIndex = 10
        Me.btnEdit.Text = "&Edit"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(582, 46)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(90, 26)
        Me.btnAdd.TabIndex = 11
        Me.btnAdd.Text = "&Add"
        '
        'lblUnit
        '
        Me.lblUnit.Location = New System.Drawing.Point(680, 46)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(110, 20)
        Me.lblUnit.TabIndex = 12
        Me.lblUnit.Text = "Unit"
        '
        'RecNavigator1
        '
        Me.RecNavigator1.Location = New System.Drawing.Point(12, 80)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 13
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        '
        'Panel3
        '
        Me.Panel3.Location = New System.Drawing.Point(328, 80)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(150, 30)
        Me.Panel3.TabIndex = 14
        '
        'TxtTaxPercent
        '
        Me.TxtTaxPercent.EntryNumber.DecimalLength = 2
        Me.TxtTaxPercent.Location = New System.Drawing.Point(486, 80)
        Me.TxtTaxPercent.Name = "TxtTaxPercent"
        Me.TxtTaxPercent.Size = New System.Drawing.Size(110, 22)
        Me.TxtTaxPercent.TabIndex = 15
        '
        'txtNetAmt
        '
        Me.txtNetAmt.EntryNumber.DecimalLength = 2
        Me.txtNetAmt.Location = New System.Drawing.Point(604, 80)
        Me.txtNetAmt.Name = "txtNetAmt"
        Me.txtNetAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtNetAmt.TabIndex = 16
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 114)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 20)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Net Rate"
        '
        'txtNetRate
        '
        Me.txtNetRate.EntryNumber.DecimalLength = 2
        Me.txtNetRate.Location = New System.Drawing.Point(130, 114)
        Me.txtNetRate.Name = "txtNetRate"
        Me.txtNetRate.Size = New System.Drawing.Size(110, 22)
        Me.txtNetRate.TabIndex = 18
        '
        'txtTaxAmt
        '
        Me.txtTaxAmt.EntryNumber.DecimalLength = 2
        Me.txtTaxAmt.Location = New System.Drawing.Point(248, 114)
        Me.txtTaxAmt.Name = "txtTaxAmt"
        Me.txtTaxAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtTaxAmt.TabIndex = 19
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(366, 114)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(110, 20)
        Me.Label25.TabIndex = 20
        Me.Label25.Text = "GST Amount"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(484, 114)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(110, 20)
        Me.Label18.TabIndex = 21
        Me.Label18.Text = "Net Amount"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(602, 114)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(110, 20)
        Me.Label17.TabIndex = 22
        Me.Label17.Text = "Amount"
        '
        'txtBillAmount
        '
        Me.txtBillAmount.EntryNumber.DecimalLength = 2
        Me.txtBillAmount.Location = New System.Drawing.Point(12, 148)
        Me.txtBillAmount.Name = "txtBillAmount"
        Me.txtBillAmount.Size = New System.Drawing.Size(110, 22)
        Me.txtBillAmount.TabIndex = 23
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(130, 148)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(110, 20)
        Me.Label23.TabIndex = 24
        Me.Label23.Text = "Taxable"
        '
        'TxtTaxableAmt
        '
        Me.TxtTaxableAmt.EntryNumber.DecimalLength = 2
        Me.TxtTaxableAmt.Location = New System.Drawing.Point(248, 148)
        Me.TxtTaxableAmt.Name = "TxtTaxableAmt"
        Me.TxtTaxableAmt.Size = New System.Drawing.Size(110, 22)
        Me.TxtTaxableAmt.TabIndex = 25
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(366, 148)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 20)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Gross Amount"
        '
        'txtGrossAmt
        '
        Me.txtGrossAmt.EntryNumber.DecimalLength = 2
        Me.txtGrossAmt.Location = New System.Drawing.Point(484, 148)
        Me.txtGrossAmt.Name = "txtGrossAmt"
        Me.txtGrossAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtGrossAmt.TabIndex = 27
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(602, 148)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 20)
        Me.Label6.TabIndex = 28
        Me.Label6.Text = "MRP"
        '
        'txtMrpAll
        '
        Me.txtMrpAll.EntryNumber.DecimalLength = 2
        Me.txtMrpAll.Location = New System.Drawing.Point(12, 182)
        Me.txtMrpAll.Name = "txtMrpAll"
        Me.txtMrpAll.Size = New System.Drawing.Size(110, 22)
        Me.txtMrpAll.TabIndex = 29
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(130, 182)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(110, 20)
        Me.Label32.TabIndex = 30
        Me.Label32.Text = "Net Trade Rate"
        '
        'txtNetTradeRate
        '
        Me.txtNetTradeRate.EntryNumber.DecimalLength = 2
        Me.txtNetTradeRate.Location = New System.Drawing.Point(248, 182)
        Me.txtNetTradeRate.Name = "txtNetTradeRate"
        Me.txtNetTradeRate.Size = New System.Drawing.Size(110, 22)
        Me.txtNetTradeRate.TabIndex = 31
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(366, 182)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 20)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "Disc Amount"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(484, 182)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 20)
        Me.Label7.TabIndex = 33
        Me.Label7.Text = "Quantity"
        '
        'txtQty
        '
        Me.txtQty.Location = New System.Drawing.Point(602, 182)
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(110, 22)
        Me.txtQty.TabIndex = 34
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(12, 216)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(110, 20)
        Me.Label8.TabIndex = 35
        Me.Label8.Text = "Free"
        '
        'txtFree
        '
        Me.txtFree.Location = New System.Drawing.Point(130, 216)
        Me.txtFree.Name = "txtFree"
        Me.txtFree.Size = New System.Drawing.Size(110, 22)
        Me.txtFree.TabIndex = 36
        '
        'txtTotDiscAmt
        '
        Me.txtTotDiscAmt.EntryNumber.DecimalLength = 2
        Me.txtTotDiscAmt.Location = New System.Drawing.Point(248, 216)
        Me.txtTotDiscAmt.Name = "txtTotDiscAmt"
        Me.txtTotDiscAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtTotDiscAmt.TabIndex = 37
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(366, 216)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(110, 20)
        Me.Label20.TabIndex = 38
        Me.Label20.Text = "Expiry"
        '
        'dtExpDt
        '
        Me.dtExpDt.Location = New System.Drawing.Point(484, 216)
        Me.dtExpDt.Name = "dtExpDt"
        Me.dtExpDt.Size = New System.Drawing.Size(110, 22)
        Me.dtExpDt.TabIndex = 39
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(602, 216)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(110, 20)
        Me.Label12.TabIndex = 40
        Me.Label12.Text = "Item Disc"
        '
        'txtIDiscAmt
        '
        Me.txtIDiscAmt.EntryNumber.DecimalLength = 2
        Me.txtIDiscAmt.Location = New System.Drawing.Point(12, 250)
        Me.txtIDiscAmt.Name = "txtIDiscAmt"
        Me.txtIDiscAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtIDiscAmt.TabIndex = 41
        '
        'txtIDiscPer
        '
        Me.txtIDiscPer.EntryNumber.DecimalLength = 2
        Me.txtIDiscPer.Location = New System.Drawing.Point(130, 250)
        Me.txtIDiscPer.Name = "txtIDiscPer"
        Me.txtIDiscPer.Size = New System.Drawing.Size(110, 22)
        Me.txtIDiscPer.TabIndex = 42
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(248, 250)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(110, 20)
        Me.Label10.TabIndex = 43
        Me.Label10.Text = "Trade Disc"
        '
        'txtTdiscAmt
        '
        Me.txtTdiscAmt.EntryNumber.DecimalLength = 2
        Me.txtTdiscAmt.Location = New System.Drawing.Point(366, 250)
        Me.txtTdiscAmt.Name = "txtTdiscAmt"
        Me.txtTdiscAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtTdiscAmt.TabIndex = 44
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(484, 250)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(110, 20)
        Me.Label11.TabIndex = 45
        Me.Label11.Text = "Trade Disc %"
        '
        'txtTDiscPer
        '
        Me.txtTDiscPer.EntryNumber.DecimalLength = 2
        Me.txtTDiscPer.Location = New System.Drawing.Point(602, 250)
        Me.txtTDiscPer.Name = "txtTDiscPer"
        Me.txtTDiscPer.Size = New System.Drawing.Size(110, 22)
        Me.txtTDiscPer.TabIndex = 46
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(12, 284)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(110, 20)
        Me.Label9.TabIndex = 47
        Me.Label9.Text = "Extra Disc"
        '
        'TxtExtraDiscount
        '
        Me.TxtExtraDiscount.EntryNumber.DecimalLength = 2
        Me.TxtExtraDiscount.Location = New System.Drawing.Point(130, 284)
        Me.TxtExtraDiscount.Name = "TxtExtraDiscount"
        Me.TxtExtraDiscount.Size = New System.Drawing.Size(110, 22)
        Me.TxtExtraDiscount.TabIndex = 48
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(248, 284)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(110, 20)
        Me.Label13.TabIndex = 49
        Me.Label13.Text = "Item"
        '
        'txtProductName
        '
        Me.txtProductName.Location = New System.Drawing.Point(366, 284)
        Me.txtProductName.Name = "txtProductName"
        Me.txtProductName.Size = New System.Drawing.Size(160, 22)
        Me.txtProductName.TabIndex = 50
        '
        'btnItem
        '
        Me.btnItem.Location = New System.Drawing.Point(534, 284)
        Me.btnItem.Name = "btnItem"
        Me.btnItem.Size = New System.Drawing.Size(30, 22)
        Me.btnItem.TabIndex = 51
        Me.btnItem.Text = "Item"
        '
        'txtMyBatch
        '
        Me.txtMyBatch.Location = New System.Drawing.Point(572, 284)
        Me.txtMyBatch.Name = "txtMyBatch"
        Me.txtMyBatch.Size = New System.Drawing.Size(160, 22)
        Me.txtMyBatch.TabIndex = 52
        '
        'lblMyBatch
        '
        Me.lblMyBatch.Location = New System.Drawing.Point(12, 318)
        Me.lblMyBatch.Name = "lblMyBatch"
        Me.lblMyBatch.Size = New System.Drawing.Size(110, 20)
        Me.lblMyBatch.TabIndex = 53
        Me.lblMyBatch.Text = "My Batch"
        '
        'PanelPurchase
        '
        Me.PanelPurchase.Location = New System.Drawing.Point(130, 318)
        Me.PanelPurchase.Name = "PanelPurchase"
        Me.PanelPurchase.Size = New System.Drawing.Size(150, 30)
        Me.PanelPurchase.TabIndex = 54
        '
        'txtTdisP
        '
        Me.txtTdisP.EntryNumber.DecimalLength = 2
        Me.txtTdisP.Location = New System.Drawing.Point(288, 318)
        Me.txtTdisP.Name = "txtTdisP"
        Me.txtTdisP.Size = New System.Drawing.Size(110, 22)
        Me.txtTdisP.TabIndex = 55
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(406, 318)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(110, 20)
        Me.Label16.TabIndex = 56
        Me.Label16.Text = "Pur. Trade Disc %"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(524, 318)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(110, 20)
        Me.Label19.TabIndex = 57
        Me.Label19.Text = "Pur. Item Disc %"
        '
        'txtIdisP
        '
        Me.txtIdisP.EntryNumber.DecimalLength = 2
        Me.txtIdisP.Location = New System.Drawing.Point(642, 318)
        Me.txtIdisP.Name = "txtIdisP"
        Me.txtIdisP.Size = New System.Drawing.Size(110, 22)
        Me.txtIdisP.TabIndex = 58
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(12, 352)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(110, 20)
        Me.Label21.TabIndex = 59
        Me.Label21.Text = "Lot"
        '
        'txtLotP
        '
        Me.txtLotP.Location = New System.Drawing.Point(130, 352)
        Me.txtLotP.Name = "txtLotP"
        Me.txtLotP.Size = New System.Drawing.Size(160, 22)
        Me.txtLotP.TabIndex = 60
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(298, 352)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(110, 20)
        Me.Label27.TabIndex = 61
        Me.Label27.Text = "GST"
        '
        'cboTaxPercent
        '
        Me.cboTaxPercent.Location = New System.Drawing.Point(416, 352)
        Me.cboTaxPercent.Name = "cboTaxPercent"
        Me.cboTaxPercent.Size = New System.Drawing.Size(160, 22)
        Me.cboTaxPercent.TabIndex = 62
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(584, 352)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(110, 20)
        Me.Label31.TabIndex = 63
        Me.Label31.Text = "Remarks"
        '
        'cboRemarks
        '
        Me.cboRemarks.Items.AddRange(New Object() {"Damage", "Expiry", "Other"})
        Me.cboRemarks.Location = New System.Drawing.Point(12, 386)
        Me.cboRemarks.Name = "cboRemarks"
        Me.cboRemarks.Size = New System.Drawing.Size(160, 22)
        Me.cboRemarks.TabIndex = 64
        '
        'chkAllStock
        '
        Me.chkAllStock.Location = New System.Drawing.Point(180, 386)
        Me.chkAllStock.Name = "chkAllStock"
        Me.chkAllStock.Size = New System.Drawing.Size(120, 22)
        Me.chkAllStock.TabIndex = 65
        Me.chkAllStock.Text = "All Stock"
        '
        'Panel2
        '
        Me.Panel2.Location = New System.Drawing.Point(308, 386)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(150, 30)
        Me.Panel2.TabIndex = 66
        '
        'TxtBox1
        '
        Me.TxtBox1.Location = New System.Drawing.Point(466, 386)
        Me.TxtBox1.Name = "TxtBox1"
        Me.TxtBox1.Size = New System.Drawing.Size(160, 22)
        Me.TxtBox1.TabIndex = 67
        '
        'TxtBoxNum1
        '
        Me.TxtBoxNum1.Location = New System.Drawing.Point(634, 386)
        Me.TxtBoxNum1.Name = "TxtBoxNum1"
        Me.TxtBoxNum1.Size = New System.Drawing.Size(110, 22)
        Me.TxtBoxNum1.TabIndex = 68
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(12, 420)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(110, 20)
        Me.Label33.TabIndex = 69
        Me.Label33.Text = "Label33"
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(130, 420)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(110, 20)
        Me.Label34.TabIndex = 70
        Me.Label34.Text = "Label34"
        '
        'TxtBoxNum2
        '
        Me.TxtBoxNum2.Location = New System.Drawing.Point(248, 420)
        Me.TxtBoxNum2.Name = "TxtBoxNum2"
        Me.TxtBoxNum2.Size = New System.Drawing.Size(110, 22)
        Me.TxtBoxNum2.TabIndex = 71
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(366, 420)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(110, 20)
        Me.Label35.TabIndex = 72
        Me.Label35.Text = "Label35"
        '
        'Panel4
        '
        Me.Panel4.Location = New System.Drawing.Point(484, 420)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(150, 30)
        Me.Panel4.TabIndex = 73
        '
        'txtInvoiceNo
        '
        Me.txtInvoiceNo.Location = New System.Drawing.Point(12, 454)
        Me.txtInvoiceNo.Name = "txtInvoiceNo"
        Me.txtInvoiceNo.Size = New System.Drawing.Size(160, 22)
        Me.txtInvoiceNo.TabIndex = 74
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(180, 454)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(110, 20)
        Me.Label36.TabIndex = 75
        Me.Label36.Text = "Invoice No"
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(298, 454)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(110, 20)
        Me.Label38.TabIndex = 76
        Me.Label38.Text = "Invoice Date"
        '
        'dtJournalDt
        '
        Me.dtJournalDt.Location = New System.Drawing.Point(416, 454)
        Me.dtJournalDt.Name = "dtJournalDt"
        Me.dtJournalDt.Size = New System.Drawing.Size(110, 22)
        Me.dtJournalDt.TabIndex = 77
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(534, 454)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(110, 20)
        Me.Label37.TabIndex = 78
        Me.Label37.Text = "Pre GST"
        '
        'cboPreGST
        '
        Me.cboPreGST.Location = New System.Drawing.Point(12, 488)
        Me.cboPreGST.Name = "cboPreGST"
        Me.cboPreGST.Size = New System.Drawing.Size(160, 22)
        Me.cboPreGST.TabIndex = 79
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(180, 488)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(110, 20)
        Me.Label22.TabIndex = 80
        Me.Label22.Text = "Cess %"
        '
        'txtCessPercent
        '
        Me.txtCessPercent.EntryNumber.DecimalLength = 2
        Me.txtCessPercent.Location = New System.Drawing.Point(298, 488)
        Me.txtCessPercent.Name = "txtCessPercent"
        Me.txtCessPercent.Size = New System.Drawing.Size(110, 22)
        Me.txtCessPercent.TabIndex = 81
        '
        'txtNccdPercent
        '
        Me.txtNccdPercent.EntryNumber.DecimalLength = 2
        Me.txtNccdPercent.Location = New System.Drawing.Point(416, 488)
        Me.txtNccdPercent.Name = "txtNccdPercent"
        Me.txtNccdPercent.Size = New System.Drawing.Size(110, 22)
        Me.txtNccdPercent.TabIndex = 82
        '
        'lblCST
        '
        Me.lblCST.Location = New System.Drawing.Point(534, 488)
        Me.lblCST.Name = "lblCST"
        Me.lblCST.Size = New System.Drawing.Size(110, 20)
        Me.lblCST.TabIndex = 83
        Me.lblCST.Text = "CST"
        '
        'txtTaxSuff
        '
        Me.txtTaxSuff.EntryNumber.DecimalLength = 2
        Me.txtTaxSuff.Location = New System.Drawing.Point(652, 488)
        Me.txtTaxSuff.Name = "txtTaxSuff"
        Me.txtTaxSuff.Size = New System.Drawing.Size(110, 22)
        Me.txtTaxSuff.TabIndex = 84
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(12, 522)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(110, 20)
        Me.Label24.TabIndex = 85
        Me.Label24.Text = "NCCD Amount"
        '
        'txtNccdAmt
        '
        Me.txtNccdAmt.EntryNumber.DecimalLength = 2
        Me.txtNccdAmt.Location = New System.Drawing.Point(130, 522)
        Me.txtNccdAmt.Name = "txtNccdAmt"
        Me.txtNccdAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtNccdAmt.TabIndex = 86
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(248, 522)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(110, 20)
        Me.Label26.TabIndex = 87
        Me.Label26.Text = "Cess Amount"
        '
        'txtCessAmt
        '
        Me.txtCessAmt.EntryNumber.DecimalLength = 2
        Me.txtCessAmt.Location = New System.Drawing.Point(366, 522)
        Me.txtCessAmt.Name = "txtCessAmt"
        Me.txtCessAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtCessAmt.TabIndex = 88
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(484, 522)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(110, 20)
        Me.Label39.TabIndex = 89
        Me.Label39.Text = "Tax Suff"
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(602, 522)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(150, 30)
        Me.Panel1.TabIndex = 90
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 556)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 20)
        Me.Label3.TabIndex = 91
        Me.Label3.Text = "Total Net"
        '
        'txtTotNet
        '
        Me.txtTotNet.EntryNumber.DecimalLength = 2
        Me.txtTotNet.Location = New System.Drawing.Point(130, 556)
        Me.txtTotNet.Name = "txtTotNet"
        Me.txtTotNet.Size = New System.Drawing.Size(110, 22)
        Me.txtTotNet.TabIndex = 92
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(248, 556)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(110, 20)
        Me.Label14.TabIndex = 93
        Me.Label14.Text = "Total Trade"
        '
        'txtTotTrade
        '
        Me.txtTotTrade.EntryNumber.DecimalLength = 2
        Me.txtTotTrade.Location = New System.Drawing.Point(366, 556)
        Me.txtTotTrade.Name = "txtTotTrade"
        Me.txtTotTrade.Size = New System.Drawing.Size(110, 22)
        Me.txtTotTrade.TabIndex = 94
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(484, 556)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(110, 20)
        Me.Label15.TabIndex = 95
        Me.Label15.Text = "Total MRP"
        '
        'txtTotMRP
        '
        Me.txtTotMRP.EntryNumber.DecimalLength = 2
        Me.txtTotMRP.Location = New System.Drawing.Point(602, 556)
        Me.txtTotMRP.Name = "txtTotMRP"
        Me.txtTotMRP.Size = New System.Drawing.Size(110, 22)
        Me.txtTotMRP.TabIndex = 96
        '
        'txtPrate
        '
        Me.txtPrate.EntryNumber.DecimalLength = 2
        Me.txtPrate.Location = New System.Drawing.Point(12, 590)
        Me.txtPrate.Name = "txtPrate"
        Me.txtPrate.Size = New System.Drawing.Size(110, 22)
        Me.txtPrate.TabIndex = 97
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(130, 590)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(110, 20)
        Me.Label40.TabIndex = 98
        Me.Label40.Text = "Purchase Rate"
        '
        'LabelSp1
        '
        Me.LabelSp1.Location = New System.Drawing.Point(248, 590)
        Me.LabelSp1.Name = "LabelSp1"
        Me.LabelSp1.Size = New System.Drawing.Size(110, 20)
        Me.LabelSp1.TabIndex = 99
        Me.LabelSp1.Text = "Conversion"
        '
        'TxtConvertion
        '
        Me.TxtConvertion.Location = New System.Drawing.Point(366, 590)
        Me.TxtConvertion.Name = "TxtConvertion"
        Me.TxtConvertion.Size = New System.Drawing.Size(110, 22)
        Me.TxtConvertion.TabIndex = 100
        '
        'lblUnitDescription
        '
        Me.lblUnitDescription.Location = New System.Drawing.Point(484, 590)
        Me.lblUnitDescription.Name = "lblUnitDescription"
        Me.lblUnitDescription.Size = New System.Drawing.Size(110, 20)
        Me.lblUnitDescription.TabIndex = 101
        Me.lblUnitDescription.Text = "Unit Description"
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(602, 590)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(110, 20)
        Me.Label41.TabIndex = 102
        Me.Label41.Text = "Addl Cess Rate"
        '
        'txtAddlCessRt
        '
        Me.txtAddlCessRt.EntryNumber.DecimalLength = 2
        Me.txtAddlCessRt.Location = New System.Drawing.Point(12, 624)
        Me.txtAddlCessRt.Name = "txtAddlCessRt"
        Me.txtAddlCessRt.Size = New System.Drawing.Size(110, 22)
        Me.txtAddlCessRt.TabIndex = 103
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(130, 624)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(110, 20)
        Me.Label42.TabIndex = 104
        Me.Label42.Text = "Addl Cess Amount"
        '
        'txtAddlCessAmt
        '
        Me.txtAddlCessAmt.EntryNumber.DecimalLength = 2
        Me.txtAddlCessAmt.Location = New System.Drawing.Point(248, 624)
        Me.txtAddlCessAmt.Name = "txtAddlCessAmt"
        Me.txtAddlCessAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtAddlCessAmt.TabIndex = 105
        '
        'DataGridView1
        '
        Me.DataGridView1.Location = New System.Drawing.Point(12, 658)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(780, 180)
        Me.DataGridView1.TabIndex = 106
        '
        'frmPurRetuTranWholesaleGST
        '
        Me.ClientSize = New System.Drawing.Size(812, 886)
        Me.Controls.Add(Me.txtBatch)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.txtTotQty)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.txtBillRate)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Panel13)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.lblUnit)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.TxtTaxPercent)
        Me.Controls.Add(Me.txtNetAmt)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNetRate)
        Me.Controls.Add(Me.txtTaxAmt)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtBillAmount)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.TxtTaxableAmt)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtGrossAmt)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtMrpAll)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.txtNetTradeRate)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtQty)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtFree)
        Me.Controls.Add(Me.txtTotDiscAmt)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.dtExpDt)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtIDiscAmt)
        Me.Controls.Add(Me.txtIDiscPer)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtTdiscAmt)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtTDiscPer)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TxtExtraDiscount)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtProductName)
        Me.Controls.Add(Me.btnItem)
        Me.Controls.Add(Me.txtMyBatch)
        Me.Controls.Add(Me.lblMyBatch)
        Me.Controls.Add(Me.PanelPurchase)
        Me.Controls.Add(Me.txtTdisP)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.txtIdisP)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.txtLotP)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.cboTaxPercent)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.cboRemarks)
        Me.Controls.Add(Me.chkAllStock)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.TxtBox1)
        Me.Controls.Add(Me.TxtBoxNum1)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.TxtBoxNum2)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.txtInvoiceNo)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.dtJournalDt)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.cboPreGST)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.txtCessPercent)
        Me.Controls.Add(Me.txtNccdPercent)
        Me.Controls.Add(Me.lblCST)
        Me.Controls.Add(Me.txtTaxSuff)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.txtNccdAmt)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.txtCessAmt)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtTotNet)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtTotTrade)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtTotMRP)
        Me.Controls.Add(Me.txtPrate)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.LabelSp1)
        Me.Controls.Add(Me.TxtConvertion)
        Me.Controls.Add(Me.lblUnitDescription)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.txtAddlCessRt)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.txtAddlCessAmt)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "frmPurRetuTranWholesaleGST"
        Me.Text = "frmPurRetuTranWholesaleGST"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
