Namespace HisabGST
Partial Class frmServiceRetuTran
    Inherits HisabSys.oFormBase

    Friend WithEvents txtBatch As HisabSys.Controls.TxtBox
    Friend WithEvents Label28 As HisabSys.Controls.LabelSp
    Friend WithEvents Label30 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTotQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label29 As HisabSys.Controls.LabelSp
    Friend WithEvents txtBillRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label5 As HisabSys.Controls.LabelSp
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
    Friend WithEvents Label2 As HisabSys.Controls.LabelSp
    Friend WithEvents txtGrossAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label6 As HisabSys.Controls.LabelSp
    Friend WithEvents Label3 As HisabSys.Controls.LabelSp
    Friend WithEvents lblSaleUnit As HisabSys.Controls.LabelSp
    Friend WithEvents txtMrpAll As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label32 As HisabSys.Controls.LabelSp
    Friend WithEvents txtPrate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label4 As HisabSys.Controls.LabelSp
    Friend WithEvents Label7 As HisabSys.Controls.LabelSp
    Friend WithEvents txtQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label8 As HisabSys.Controls.LabelSp
    Friend WithEvents txtFree As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTotDiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label20 As HisabSys.Controls.LabelSp
    Friend WithEvents dtExpDt As HisabSys.Controls.TxtBoxMYr
    Friend WithEvents txtTaxSuff As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label24 As HisabSys.Controls.LabelSp
    Friend WithEvents txtNccdPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents lblCST As HisabSys.Controls.LabelSp
    Friend WithEvents Label12 As HisabSys.Controls.LabelSp
    Friend WithEvents txtIDiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtIDiscPer As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label10 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTdiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label11 As HisabSys.Controls.LabelSp
    Friend WithEvents txtTDiscPer As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label9 As HisabSys.Controls.LabelSp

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
        Me.Label2 = New HisabSys.Controls.LabelSp()
        Me.txtGrossAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label6 = New HisabSys.Controls.LabelSp()
        Me.Label3 = New HisabSys.Controls.LabelSp()
        Me.lblSaleUnit = New HisabSys.Controls.LabelSp()
        Me.txtMrpAll = New HisabSys.Controls.TxtBoxNum()
        Me.Label32 = New HisabSys.Controls.LabelSp()
        Me.txtPrate = New HisabSys.Controls.TxtBoxNum()
        Me.Label4 = New HisabSys.Controls.LabelSp()
        Me.Label7 = New HisabSys.Controls.LabelSp()
        Me.txtQty = New HisabSys.Controls.TxtBoxNum()
        Me.Label8 = New HisabSys.Controls.LabelSp()
        Me.txtFree = New HisabSys.Controls.TxtBoxNum()
        Me.txtTotDiscAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label20 = New HisabSys.Controls.LabelSp()
        Me.dtExpDt = New HisabSys.Controls.TxtBoxMYr()
        Me.txtTaxSuff = New HisabSys.Controls.TxtBoxNum()
        Me.Label24 = New HisabSys.Controls.LabelSp()
        Me.txtNccdPercent = New HisabSys.Controls.TxtBoxNum()
        Me.lblCST = New HisabSys.Controls.LabelSp()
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
        Me.TxtTaxableAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label14 = New HisabSys.Controls.LabelSp()
        Me.Label15 = New HisabSys.Controls.LabelSp()
        Me.cboTaxPercent = New HisabSys.Controls.CboBox()
        Me.dgvPreviousSales = New HisabSys.Controls.DataGridView()
        Me.cboRemarks = New HisabSys.Controls.CboBox()
        Me.Label16 = New HisabSys.Controls.LabelSp()
        Me.Panel2 = New HisabSys.Controls.Panel()
        Me.Label22 = New HisabSys.Controls.LabelSp()
        Me.txtTotNet = New HisabSys.Controls.TxtBoxNum()
        Me.Label27 = New HisabSys.Controls.LabelSp()
        Me.txtTotTrade = New HisabSys.Controls.TxtBoxNum()
        Me.Label31 = New HisabSys.Controls.LabelSp()
        Me.txtTotMRP = New HisabSys.Controls.TxtBoxNum()
        Me.Panel4 = New HisabSys.Controls.Panel()
        Me.cboPreGST = New HisabSys.Controls.CboBox()
        Me.Label38 = New HisabSys.Controls.LabelSp()
        Me.dtJournalDt = New HisabSys.Controls.TxtBoxDt()
        Me.Label37 = New HisabSys.Controls.LabelSp()
        Me.txtInvoiceNo = New HisabSys.Controls.TxtBox()
        Me.Label36 = New HisabSys.Controls.LabelSp()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtCessPercent = New HisabSys.Controls.TxtBoxNum()
        Me.txtNccdAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtCessAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtNetTradeRate = New HisabSys.Controls.TxtBoxNum()
        Me.Label26 = New HisabSys.Controls.LabelSp()
        Me.btnAdj = New HisabSys.Controls.CButton()
        Me.dtInvoiceDtMatched = New HisabSys.Controls.TxtBoxDt()
        Me.txtInvoiceMatched = New HisabSys.Controls.TxtBox()
        Me.BtnReplace = New HisabSys.Controls.xButton()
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
        Me.Label28.Text = "Label28"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(298, 12)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(110, 20)
        Me.Label30.TabIndex = 2
        Me.Label30.Text = "Label30"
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
        Me.Label29.Text = "Label29"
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
        Me.Label5.Text = "Label5"
        '
        'txtTradeRate
        '
        Me.txtTradeRate.Location = New System.Drawing.Point(130, 46)
        Me.txtTradeRate.Name = "txtTradeRate"
        Me.txtTradeRate.Size = New System.Drawing.Size(110, 22)
        Me.txtTradeRate.TabIndex = 7
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(248, 46)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(110, 20)
        Me.Label21.TabIndex = 8
        Me.Label21.Text = "Label21"
        '
        'Panel13
        '
        Me.Panel13.Location = New System.Drawing.Point(366, 46)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(150, 30)
        Me.Panel13.TabIndex = 9
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(524, 46)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(90, 26)
        Me.btnExit.TabIndex = 10
        Me.btnExit.Text = "&Exit"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(622, 46)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(90, 26)
        Me.btnDelete.TabIndex = 11
        Me.btnDelete.Text = "&Delete"
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(12, 80)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(90, 26)
        Me.btnEdit.TabIndex = 12
        Me.btnEdit.Text = "&Edit"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(110, 80)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(90, 26)
        Me.btnAdd.TabIndex = 13
        Me.btnAdd.Text = "&Add"
        '
        'lblUnit
        '
        Me.lblUnit.Location = New System.Drawing.Point(208, 80)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(110, 20)
        Me.lblUnit.TabIndex = 14
        Me.lblUnit.Text = "Unit"
        '
        'RecNavigator1
        '
        Me.RecNavigator1.Location = New System.Drawing.Point(326, 80)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 15
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        '
        'Panel3
        '
        Me.Panel3.Location = New System.Drawing.Point(642, 80)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(150, 30)
        Me.Panel3.TabIndex = 16
        '
        'TxtTaxPercent
        '
        Me.TxtTaxPercent.EntryNumber.DecimalLength = 2
        Me.TxtTaxPercent.Location = New System.Drawing.Point(12, 114)
        Me.TxtTaxPercent.Name = "TxtTaxPercent"
        Me.TxtTaxPercent.Size = New System.Drawing.Size(110, 22)
        Me.TxtTaxPercent.TabIndex = 17
        '
        'txtNetAmt
        '
        Me.txtNetAmt.EntryNumber.DecimalLength = 2
        Me.txtNetAmt.Location = New System.Drawing.Point(130, 114)
        Me.txtNetAmt.Name = "txtNetAmt"
        Me.txtNetAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtNetAmt.TabIndex = 18
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(248, 114)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 20)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Label1"
        '
        'txtNetRate
        '
        Me.txtNetRate.EntryNumber.DecimalLength = 2
        Me.txtNetRate.Location = New System.Drawing.Point(366, 114)
        Me.txtNetRate.Name = "txtNetRate"
        Me.txtNetRate.Size = New System.Drawing.Size(110, 22)
        Me.txtNetRate.TabIndex = 20
        '
        'txtTaxAmt
        '
        Me.txtTaxAmt.EntryNumber.DecimalLength = 2
        Me.txtTaxAmt.Location = New System.Drawing.Point(484, 114)
        Me.txtTaxAmt.Name = "txtTaxAmt"
        Me.txtTaxAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtTaxAmt.TabIndex = 21
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(602, 114)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(110, 20)
        Me.Label25.TabIndex = 22
        Me.Label25.Text = "Label25"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(12, 148)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(110, 20)
        Me.Label18.TabIndex = 23
        Me.Label18.Text = "Label18"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(130, 148)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(110, 20)
        Me.Label17.TabIndex = 24
        Me.Label17.Text = "Label17"
        '
        'txtBillAmount
        '
        Me.txtBillAmount.EntryNumber.DecimalLength = 2
        Me.txtBillAmount.Location = New System.Drawing.Point(248, 148)
        Me.txtBillAmount.Name = "txtBillAmount"
        Me.txtBillAmount.Size = New System.Drawing.Size(110, 22)
        Me.txtBillAmount.TabIndex = 25
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(366, 148)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(110, 20)
        Me.Label23.TabIndex = 26
        Me.Label23.Text = "Label23"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(484, 148)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 20)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "Label2"
        '
        'txtGrossAmt
        '
        Me.txtGrossAmt.EntryNumber.DecimalLength = 2
        Me.txtGrossAmt.Location = New System.Drawing.Point(602, 148)
        Me.txtGrossAmt.Name = "txtGrossAmt"
        Me.txtGrossAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtGrossAmt.TabIndex = 28
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 182)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 20)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "Label6"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(130, 182)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 20)
        Me.Label3.TabIndex = 30
        Me.Label3.Text = "Label3"
        '
        'lblSaleUnit
        '
        Me.lblSaleUnit.Location = New System.Drawing.Point(248, 182)
        Me.lblSaleUnit.Name = "lblSaleUnit"
        Me.lblSaleUnit.Size = New System.Drawing.Size(110, 20)
        Me.lblSaleUnit.TabIndex = 31
        Me.lblSaleUnit.Text = "Sale Unit"
        '
        'txtMrpAll
        '
        Me.txtMrpAll.EntryNumber.DecimalLength = 2
        Me.txtMrpAll.Location = New System.Drawing.Point(366, 182)
        Me.txtMrpAll.Name = "txtMrpAll"
        Me.txtMrpAll.Size = New System.Drawing.Size(110, 22)
        Me.txtMrpAll.TabIndex = 32
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(484, 182)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(110, 20)
        Me.Label32.TabIndex = 33
        Me.Label32.Text = "Label32"
        '
        'txtPrate
        '
        Me.txtPrate.EntryNumber.DecimalLength = 2
        Me.txtPrate.Location = New System.Drawing.Point(602, 182)
        Me.txtPrate.Name = "txtPrate"
        Me.txtPrate.Size = New System.Drawing.Size(110, 22)
        Me.txtPrate.TabIndex = 34
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 216)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 20)
        Me.Label4.TabIndex = 35
        Me.Label4.Text = "Label4"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(130, 216)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 20)
        Me.Label7.TabIndex = 36
        Me.Label7.Text = "Label7"
        '
        'txtQty
        '
        Me.txtQty.Location = New System.Drawing.Point(248, 216)
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(110, 22)
        Me.txtQty.TabIndex = 37
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(366, 216)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(110, 20)
        Me.Label8.TabIndex = 38
        Me.Label8.Text = "Label8"
        '
        'txtFree
        '
        Me.txtFree.Location = New System.Drawing.Point(484, 216)
        Me.txtFree.Name = "txtFree"
        Me.txtFree.Size = New System.Drawing.Size(110, 22)
        Me.txtFree.TabIndex = 39
        '
        'txtTotDiscAmt
        '
        Me.txtTotDiscAmt.EntryNumber.DecimalLength = 2
        Me.txtTotDiscAmt.Location = New System.Drawing.Point(602, 216)
        Me.txtTotDiscAmt.Name = "txtTotDiscAmt"
        Me.txtTotDiscAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtTotDiscAmt.TabIndex = 40
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(12, 250)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(110, 20)
        Me.Label20.TabIndex = 41
        Me.Label20.Text = "Label20"
        '
        'dtExpDt
        '
        Me.dtExpDt.Location = New System.Drawing.Point(130, 250)
        Me.dtExpDt.Name = "dtExpDt"
        Me.dtExpDt.Size = New System.Drawing.Size(110, 22)
        Me.dtExpDt.TabIndex = 42
        '
        'txtTaxSuff
        '
        Me.txtTaxSuff.EntryNumber.DecimalLength = 2
        Me.txtTaxSuff.Location = New System.Drawing.Point(248, 250)
        Me.txtTaxSuff.Name = "txtTaxSuff"
        Me.txtTaxSuff.Size = New System.Drawing.Size(110, 22)
        Me.txtTaxSuff.TabIndex = 43
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(366, 250)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(110, 20)
        Me.Label24.TabIndex = 44
        Me.Label24.Text = "Label24"
        '
        'txtNccdPercent
        '
        Me.txtNccdPercent.EntryNumber.DecimalLength = 2
        Me.txtNccdPercent.Location = New System.Drawing.Point(484, 250)
        Me.txtNccdPercent.Name = "txtNccdPercent"
        Me.txtNccdPercent.Size = New System.Drawing.Size(110, 22)
        Me.txtNccdPercent.TabIndex = 45
        '
        'lblCST
        '
        Me.lblCST.Location = New System.Drawing.Point(602, 250)
        Me.lblCST.Name = "lblCST"
        Me.lblCST.Size = New System.Drawing.Size(110, 20)
        Me.lblCST.TabIndex = 46
        Me.lblCST.Text = "CST"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(12, 284)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(110, 20)
        Me.Label12.TabIndex = 47
        Me.Label12.Text = "Label12"
        '
        'txtIDiscAmt
        '
        Me.txtIDiscAmt.EntryNumber.DecimalLength = 2
        Me.txtIDiscAmt.Location = New System.Drawing.Point(130, 284)
        Me.txtIDiscAmt.Name = "txtIDiscAmt"
        Me.txtIDiscAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtIDiscAmt.TabIndex = 48
        '
        'txtIDiscPer
        '
        Me.txtIDiscPer.EntryNumber.DecimalLength = 2
        Me.txtIDiscPer.Location = New System.Drawing.Point(248, 284)
        Me.txtIDiscPer.Name = "txtIDiscPer"
        Me.txtIDiscPer.Size = New System.Drawing.Size(110, 22)
        Me.txtIDiscPer.TabIndex = 49
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(366, 284)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(110, 20)
        Me.Label10.TabIndex = 50
        Me.Label10.Text = "Label10"
        '
        'txtTdiscAmt
        '
        Me.txtTdiscAmt.EntryNumber.DecimalLength = 2
        Me.txtTdiscAmt.Location = New System.Drawing.Point(484, 284)
        Me.txtTdiscAmt.Name = "txtTdiscAmt"
        Me.txtTdiscAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtTdiscAmt.TabIndex = 51
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(602, 284)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(110, 20)
        Me.Label11.TabIndex = 52
        Me.Label11.Text = "Label11"
        '
        'txtTDiscPer
        '
        Me.txtTDiscPer.EntryNumber.DecimalLength = 2
        Me.txtTDiscPer.Location = New System.Drawing.Point(12, 318)
        Me.txtTDiscPer.Name = "txtTDiscPer"
        Me.txtTDiscPer.Size = New System.Drawing.Size(110, 22)
        Me.txtTDiscPer.TabIndex = 53
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(130, 318)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(110, 20)
        Me.Label9.TabIndex = 54
        Me.Label9.Text = "Label9"
        '
        'TxtExtraDiscount
        '
        Me.TxtExtraDiscount.EntryNumber.DecimalLength = 2
        Me.TxtExtraDiscount.Location = New System.Drawing.Point(248, 318)
        Me.TxtExtraDiscount.Name = "TxtExtraDiscount"
        Me.TxtExtraDiscount.Size = New System.Drawing.Size(110, 22)
        Me.TxtExtraDiscount.TabIndex = 55
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(366, 318)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(110, 20)
        Me.Label13.TabIndex = 56
        Me.Label13.Text = "Label13"
        '
        'txtProductName
        '
        Me.txtProductName.Location = New System.Drawing.Point(484, 318)
        Me.txtProductName.Name = "txtProductName"
        Me.txtProductName.Size = New System.Drawing.Size(160, 22)
        Me.txtProductName.TabIndex = 57
        '
        'btnItem
        '
        Me.btnItem.Location = New System.Drawing.Point(652, 318)
        Me.btnItem.Name = "btnItem"
        Me.btnItem.Size = New System.Drawing.Size(30, 22)
        Me.btnItem.TabIndex = 58
        Me.btnItem.Text = "Item"
        '
        'TxtTaxableAmt
        '
        Me.TxtTaxableAmt.EntryNumber.DecimalLength = 2
        Me.TxtTaxableAmt.Location = New System.Drawing.Point(690, 318)
        Me.TxtTaxableAmt.Name = "TxtTaxableAmt"
        Me.TxtTaxableAmt.Size = New System.Drawing.Size(110, 22)
        Me.TxtTaxableAmt.TabIndex = 59
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(12, 352)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(110, 20)
        Me.Label14.TabIndex = 60
        Me.Label14.Text = "Label14"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(130, 352)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(110, 20)
        Me.Label15.TabIndex = 61
        Me.Label15.Text = "Label15"
        '
        'cboTaxPercent
        '
        Me.cboTaxPercent.Location = New System.Drawing.Point(248, 352)
        Me.cboTaxPercent.Name = "cboTaxPercent"
        Me.cboTaxPercent.Size = New System.Drawing.Size(160, 22)
        Me.cboTaxPercent.TabIndex = 62
        '
        'cboRemarks
        '
        Me.cboRemarks.Items.AddRange(New Object() {"Damage", "Expiry", "Valid"})
        Me.cboRemarks.Location = New System.Drawing.Point(416, 352)
        Me.cboRemarks.Name = "cboRemarks"
        Me.cboRemarks.Size = New System.Drawing.Size(160, 22)
        Me.cboRemarks.TabIndex = 63
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(584, 352)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(110, 20)
        Me.Label16.TabIndex = 64
        Me.Label16.Text = "Label16"
        '
        'Panel2
        '
        Me.Panel2.Location = New System.Drawing.Point(12, 386)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(150, 30)
        Me.Panel2.TabIndex = 65
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(170, 386)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(110, 20)
        Me.Label22.TabIndex = 66
        Me.Label22.Text = "Label22"
        '
        'txtTotNet
        '
        Me.txtTotNet.EntryNumber.DecimalLength = 2
        Me.txtTotNet.Location = New System.Drawing.Point(288, 386)
        Me.txtTotNet.Name = "txtTotNet"
        Me.txtTotNet.Size = New System.Drawing.Size(110, 22)
        Me.txtTotNet.TabIndex = 67
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(406, 386)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(110, 20)
        Me.Label27.TabIndex = 68
        Me.Label27.Text = "Label27"
        '
        'txtTotTrade
        '
        Me.txtTotTrade.EntryNumber.DecimalLength = 2
        Me.txtTotTrade.Location = New System.Drawing.Point(524, 386)
        Me.txtTotTrade.Name = "txtTotTrade"
        Me.txtTotTrade.Size = New System.Drawing.Size(110, 22)
        Me.txtTotTrade.TabIndex = 69
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(642, 386)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(110, 20)
        Me.Label31.TabIndex = 70
        Me.Label31.Text = "Label31"
        '
        'txtTotMRP
        '
        Me.txtTotMRP.EntryNumber.DecimalLength = 2
        Me.txtTotMRP.Location = New System.Drawing.Point(12, 420)
        Me.txtTotMRP.Name = "txtTotMRP"
        Me.txtTotMRP.Size = New System.Drawing.Size(110, 22)
        Me.txtTotMRP.TabIndex = 71
        '
        'Panel4
        '
        Me.Panel4.Location = New System.Drawing.Point(130, 420)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(150, 30)
        Me.Panel4.TabIndex = 72
        '
        'cboPreGST
        '
        Me.cboPreGST.Location = New System.Drawing.Point(288, 420)
        Me.cboPreGST.Name = "cboPreGST"
        Me.cboPreGST.Size = New System.Drawing.Size(160, 22)
        Me.cboPreGST.TabIndex = 73
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(456, 420)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(110, 20)
        Me.Label38.TabIndex = 74
        Me.Label38.Text = "Label38"
        '
        'dtJournalDt
        '
        Me.dtJournalDt.Location = New System.Drawing.Point(574, 420)
        Me.dtJournalDt.Name = "dtJournalDt"
        Me.dtJournalDt.Size = New System.Drawing.Size(110, 22)
        Me.dtJournalDt.TabIndex = 75
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(12, 454)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(110, 20)
        Me.Label37.TabIndex = 76
        Me.Label37.Text = "Label37"
        '
        'txtInvoiceNo
        '
        Me.txtInvoiceNo.Location = New System.Drawing.Point(130, 454)
        Me.txtInvoiceNo.Name = "txtInvoiceNo"
        Me.txtInvoiceNo.Size = New System.Drawing.Size(160, 22)
        Me.txtInvoiceNo.TabIndex = 77
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(298, 454)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(110, 20)
        Me.Label36.TabIndex = 78
        Me.Label36.Text = "Label36"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(416, 454)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(110, 20)
        Me.Label19.TabIndex = 79
        Me.Label19.Text = "Label19"
        '
        'txtCessPercent
        '
        Me.txtCessPercent.EntryNumber.DecimalLength = 2
        Me.txtCessPercent.Location = New System.Drawing.Point(534, 454)
        Me.txtCessPercent.Name = "txtCessPercent"
        Me.txtCessPercent.Size = New System.Drawing.Size(110, 22)
        Me.txtCessPercent.TabIndex = 80
        '
        'txtNccdAmt
        '
        Me.txtNccdAmt.EntryNumber.DecimalLength = 2
        Me.txtNccdAmt.Location = New System.Drawing.Point(652, 454)
        Me.txtNccdAmt.Name = "txtNccdAmt"
        Me.txtNccdAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtNccdAmt.TabIndex = 81
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(12, 488)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(110, 20)
        Me.Label34.TabIndex = 82
        Me.Label34.Text = "Label34"
        '
        'txtCessAmt
        '
        Me.txtCessAmt.EntryNumber.DecimalLength = 2
        Me.txtCessAmt.Location = New System.Drawing.Point(130, 488)
        Me.txtCessAmt.Name = "txtCessAmt"
        Me.txtCessAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtCessAmt.TabIndex = 83
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(248, 488)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(110, 20)
        Me.Label35.TabIndex = 84
        Me.Label35.Text = "Label35"
        '
        'txtNetTradeRate
        '
        Me.txtNetTradeRate.EntryNumber.DecimalLength = 2
        Me.txtNetTradeRate.Location = New System.Drawing.Point(366, 488)
        Me.txtNetTradeRate.Name = "txtNetTradeRate"
        Me.txtNetTradeRate.Size = New System.Drawing.Size(110, 22)
        Me.txtNetTradeRate.TabIndex = 85
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(484, 488)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(110, 20)
        Me.Label26.TabIndex = 86
        Me.Label26.Text = "Label26"
        '
        'btnAdj
        '
        Me.btnAdj.Location = New System.Drawing.Point(602, 488)
        Me.btnAdj.Name = "btnAdj"
        Me.btnAdj.Size = New System.Drawing.Size(90, 26)
        Me.btnAdj.TabIndex = 87
        Me.btnAdj.Text = "Adj"
        '
        'dtInvoiceDtMatched
        '
        Me.dtInvoiceDtMatched.Location = New System.Drawing.Point(12, 522)
        Me.dtInvoiceDtMatched.Name = "dtInvoiceDtMatched"
        Me.dtInvoiceDtMatched.Size = New System.Drawing.Size(110, 22)
        Me.dtInvoiceDtMatched.TabIndex = 88
        '
        'txtInvoiceMatched
        '
        Me.txtInvoiceMatched.Location = New System.Drawing.Point(130, 522)
        Me.txtInvoiceMatched.Name = "txtInvoiceMatched"
        Me.txtInvoiceMatched.Size = New System.Drawing.Size(160, 22)
        Me.txtInvoiceMatched.TabIndex = 89
        '
        'BtnReplace
        '
        Me.BtnReplace.Location = New System.Drawing.Point(298, 522)
        Me.BtnReplace.Name = "BtnReplace"
        Me.BtnReplace.Size = New System.Drawing.Size(30, 22)
        Me.BtnReplace.TabIndex = 90
        Me.BtnReplace.Text = "Btn Replace"
        '
        'DataGridView1
        '
        Me.DataGridView1.Location = New System.Drawing.Point(12, 556)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(780, 180)
        Me.DataGridView1.TabIndex = 91
        '
        'dgvPreviousSales
        '
        Me.dgvPreviousSales.Location = New System.Drawing.Point(12, 744)
        Me.dgvPreviousSales.Name = "dgvPreviousSales"
        Me.dgvPreviousSales.Size = New System.Drawing.Size(780, 180)
        Me.dgvPreviousSales.TabIndex = 92
        '
        'frmServiceRetuTran
        '
        Me.ClientSize = New System.Drawing.Size(812, 972)
        Me.Controls.Add(Me.txtBatch)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.txtTotQty)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.txtBillRate)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtTradeRate)
        Me.Controls.Add(Me.Label21)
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
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtGrossAmt)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblSaleUnit)
        Me.Controls.Add(Me.txtMrpAll)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.txtPrate)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtQty)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtFree)
        Me.Controls.Add(Me.txtTotDiscAmt)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.dtExpDt)
        Me.Controls.Add(Me.txtTaxSuff)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.txtNccdPercent)
        Me.Controls.Add(Me.lblCST)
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
        Me.Controls.Add(Me.TxtTaxableAmt)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.cboTaxPercent)
        Me.Controls.Add(Me.cboRemarks)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.txtTotNet)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.txtTotTrade)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.txtTotMRP)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.cboPreGST)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.dtJournalDt)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.txtInvoiceNo)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.txtCessPercent)
        Me.Controls.Add(Me.txtNccdAmt)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.txtCessAmt)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.txtNetTradeRate)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.btnAdj)
        Me.Controls.Add(Me.dtInvoiceDtMatched)
        Me.Controls.Add(Me.txtInvoiceMatched)
        Me.Controls.Add(Me.BtnReplace)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.dgvPreviousSales)
        Me.Name = "frmServiceRetuTran"
        Me.Text = "frmServiceRetuTran"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
