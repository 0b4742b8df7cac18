Namespace HisabGST
Partial Class frmMfgOutput
    Inherits HisabSys.oFormBase

    Friend WithEvents txtBatch As HisabSys.Controls.TxtBox
    Friend WithEvents txtTotQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtBillRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTradeRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents oAEM1 As HisabSys.AEM.oAddEditModeController
    Friend WithEvents Panel13 As HisabSys.Controls.Panel
    Friend WithEvents btnExit As HisabSys.Controls.CButton
    Friend WithEvents btnDelete As HisabSys.Controls.CButton
    Friend WithEvents btnEdit As HisabSys.Controls.CButton
    Friend WithEvents btnAdd As HisabSys.Controls.CButton
    Friend WithEvents DataGridView1 As HisabSys.Controls.DataGridView
    Friend WithEvents RecNavigator1 As HisabSys.AEM.RecNavigator
    Friend WithEvents Panel3 As HisabSys.Controls.Panel
    Friend WithEvents txtNetAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtNetRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTaxAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtBillAmount As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtPreviousRate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtGrossAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtMrpAll As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtPrate As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtQty As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtFree As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTotDiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents dtExpDt As HisabSys.Controls.TxtBoxMYr
    Friend WithEvents txtNccdPercent As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtCessAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtIDiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtIDiscPer As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTdiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTDiscPer As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtSplDiscAmt As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTaxSuff As HisabSys.Controls.TxtBoxNum
    Friend WithEvents btnItem As HisabSys.Controls.xButton
    Friend WithEvents cboTaxPercent As HisabSys.Controls.CboBox
    Friend WithEvents Panel1 As HisabSys.Controls.Panel
    Friend WithEvents txtTotTrade As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTotMRP As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTotAddition As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTotTax As HisabSys.Controls.TxtBoxNum
    Friend WithEvents txtTotDisc As HisabSys.Controls.TxtBoxNum
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents lblExpDt As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        Me.txtBatch = New HisabSys.Controls.TxtBox()
        Me.txtTotQty = New HisabSys.Controls.TxtBoxNum()
        Me.txtBillRate = New HisabSys.Controls.TxtBoxNum()
        Me.txtTradeRate = New HisabSys.Controls.TxtBoxNum()
        Me.oAEM1 = New HisabSys.AEM.oAddEditModeController()
        Me.Panel13 = New HisabSys.Controls.Panel()
        Me.btnExit = New HisabSys.Controls.CButton()
        Me.btnDelete = New HisabSys.Controls.CButton()
        Me.btnEdit = New HisabSys.Controls.CButton()
        Me.btnAdd = New HisabSys.Controls.CButton()
        Me.DataGridView1 = New HisabSys.Controls.DataGridView()
        Me.RecNavigator1 = New HisabSys.AEM.RecNavigator()
        Me.Panel3 = New HisabSys.Controls.Panel()
        Me.txtNetAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtNetRate = New HisabSys.Controls.TxtBoxNum()
        Me.txtTaxAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtBillAmount = New HisabSys.Controls.TxtBoxNum()
        Me.txtPreviousRate = New HisabSys.Controls.TxtBoxNum()
        Me.txtGrossAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtMrpAll = New HisabSys.Controls.TxtBoxNum()
        Me.txtPrate = New HisabSys.Controls.TxtBoxNum()
        Me.txtQty = New HisabSys.Controls.TxtBoxNum()
        Me.txtFree = New HisabSys.Controls.TxtBoxNum()
        Me.txtTotDiscAmt = New HisabSys.Controls.TxtBoxNum()
        Me.dtExpDt = New HisabSys.Controls.TxtBoxMYr()
        Me.txtNccdPercent = New HisabSys.Controls.TxtBoxNum()
        Me.txtCessAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtIDiscAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtIDiscPer = New HisabSys.Controls.TxtBoxNum()
        Me.txtTdiscAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtTDiscPer = New HisabSys.Controls.TxtBoxNum()
        Me.txtSplDiscAmt = New HisabSys.Controls.TxtBoxNum()
        Me.txtTaxSuff = New HisabSys.Controls.TxtBoxNum()
        Me.btnItem = New HisabSys.Controls.xButton()
        Me.cboTaxPercent = New HisabSys.Controls.CboBox()
        Me.Panel1 = New HisabSys.Controls.Panel()
        Me.txtTotTrade = New HisabSys.Controls.TxtBoxNum()
        Me.txtTotMRP = New HisabSys.Controls.TxtBoxNum()
        Me.txtTotAddition = New HisabSys.Controls.TxtBoxNum()
        Me.txtTotTax = New HisabSys.Controls.TxtBoxNum()
        Me.txtTotDisc = New HisabSys.Controls.TxtBoxNum()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.lblExpDt = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtTaxPercent = New HisabSys.Controls.TxtBoxNum()
        Me.txtProductName = New HisabSys.Controls.TxtBox()
        Me.TxtTaxableAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblTaxSuff = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label35 = New HisabSys.Controls.LabelSp()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtHSN = New HisabSys.Controls.TxtBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtCessPercent = New HisabSys.Controls.TxtBoxNum()
        Me.txtNccdAmt = New HisabSys.Controls.TxtBoxNum()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtTotNet = New HisabSys.Controls.TxtBoxNum()
        Me.Panel2 = New HisabSys.Controls.Panel()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtTotCess = New HisabSys.Controls.TxtBoxNum()
        Me.lblUnit = New HisabSys.Controls.LabelSp()
        Me.chkAddSame = New System.Windows.Forms.CheckBox()
        Me.lblSunit = New HisabSys.Controls.LabelSp()
        Me.lblSaleUnit = New HisabSys.Controls.LabelSp()
        Me.txtSaleQty = New HisabSys.Controls.TxtBoxNum()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtAddlCessRt = New HisabSys.Controls.TxtBoxNum()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtAddlCessAmt = New HisabSys.Controls.TxtBoxNum()
        Me.CboBin = New HisabSys.Controls.CboBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtBatch
        '
        Me.txtBatch.Location = New System.Drawing.Point(12, 12)
        Me.txtBatch.Name = "txtBatch"
        Me.txtBatch.Size = New System.Drawing.Size(160, 22)
        Me.txtBatch.TabIndex = 0
        '
        'txtTotQty
        '
        Me.txtTotQty.Location = New System.Drawing.Point(180, 12)
        Me.txtTotQty.Name = "txtTotQty"
        Me.txtTotQty.Size = New System.Drawing.Size(110, 22)
        Me.txtTotQty.TabIndex = 1
        '
        'txtBillRate
        '
        Me.txtBillRate.Location = New System.Drawing.Point(298, 12)
        Me.txtBillRate.Name = "txtBillRate"
        Me.txtBillRate.Size = New System.Drawing.Size(110, 22)
        Me.txtBillRate.TabIndex = 2
        '
        'txtTradeRate
        '
        Me.txtTradeRate.Location = New System.Drawing.Point(416, 12)
        Me.txtTradeRate.Name = "txtTradeRate"
        Me.txtTradeRate.Size = New System.Drawing.Size(110, 22)
        Me.txtTradeRate.TabIndex = 3
        '
        'Panel13
        '
        Me.Panel13.Location = New System.Drawing.Point(534, 12)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(150, 30)
        Me.Panel13.TabIndex = 4
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(692, 12)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(90, 26)
        Me.btnExit.TabIndex = 5
        Me.btnExit.Text = "&Exit"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(12, 46)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(90, 26)
        Me.btnDelete.TabIndex = 6
        Me.btnDelete.Text = "&Delete"
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(110, 46)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(90, 26)
        Me.btnEdit.TabIndex = 7
        Me.btnEdit.Text = "&Edit"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(208, 46)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(90, 26)
        Me.btnAdd.TabIndex = 8
        Me.btnAdd.Text = "&Add"
        '
        'RecNavigator1
        '
        Me.RecNavigator1.Location = New System.Drawing.Point(306, 46)
        Me.RecNavigator1.Name = "RecNavigator1"
        Me.RecNavigator1.Size = New System.Drawing.Size(308, 30)
        Me.RecNavigator1.TabIndex = 9
        Me.RecNavigator1.AEM_Ref = Me.oAEM1
        '
        'Panel3
        '
        Me.Panel3.Location = New System.Drawing.Point(622, 46)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(150, 30)
        Me.Panel3.TabIndex = 10
        '
        'txtNetAmt
        '
        Me.txtNetAmt.EntryNumber.DecimalLength = 2
        Me.txtNetAmt.Location = New System.Drawing.Point(12, 80)
        Me.txtNetAmt.Name = "txtNetAmt"
        Me.txtNetAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtNetAmt.TabIndex = 11
        '
        'txtNetRate
        '
        Me.txtNetRate.EntryNumber.DecimalLength = 2
        Me.txtNetRate.Location = New System.Drawing.Point(130, 80)
        Me.txtNetRate.Name = "txtNetRate"
        Me.txtNetRate.Size = New System.Drawing.Size(110, 22)
        Me.txtNetRate.TabIndex = 12
        '
        'txtTaxAmt
        '
        Me.txtTaxAmt.EntryNumber.DecimalLength = 2
        Me.txtTaxAmt.Location = New System.Drawing.Point(248, 80)
        Me.txtTaxAmt.Name = "txtTaxAmt"
        Me.txtTaxAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtTaxAmt.TabIndex = 13
        '
        'txtBillAmount
        '
        Me.txtBillAmount.EntryNumber.DecimalLength = 2
        Me.txtBillAmount.Location = New System.Drawing.Point(366, 80)
        Me.txtBillAmount.Name = "txtBillAmount"
        Me.txtBillAmount.Size = New System.Drawing.Size(110, 22)
        Me.txtBillAmount.TabIndex = 14
        '
        'txtPreviousRate
        '
        Me.txtPreviousRate.EntryNumber.DecimalLength = 2
        Me.txtPreviousRate.Location = New System.Drawing.Point(484, 80)
        Me.txtPreviousRate.Name = "txtPreviousRate"
        Me.txtPreviousRate.Size = New System.Drawing.Size(110, 22)
        Me.txtPreviousRate.TabIndex = 15
        '
        'txtGrossAmt
        '
        Me.txtGrossAmt.EntryNumber.DecimalLength = 2
        Me.txtGrossAmt.Location = New System.Drawing.Point(602, 80)
        Me.txtGrossAmt.Name = "txtGrossAmt"
        Me.txtGrossAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtGrossAmt.TabIndex = 16
        '
        'txtMrpAll
        '
        Me.txtMrpAll.EntryNumber.DecimalLength = 2
        Me.txtMrpAll.Location = New System.Drawing.Point(12, 114)
        Me.txtMrpAll.Name = "txtMrpAll"
        Me.txtMrpAll.Size = New System.Drawing.Size(110, 22)
        Me.txtMrpAll.TabIndex = 17
        '
        'txtPrate
        '
        Me.txtPrate.EntryNumber.DecimalLength = 2
        Me.txtPrate.Location = New System.Drawing.Point(130, 114)
        Me.txtPrate.Name = "txtPrate"
        Me.txtPrate.Size = New System.Drawing.Size(110, 22)
        Me.txtPrate.TabIndex = 18
        '
        'txtQty
        '
        Me.txtQty.Location = New System.Drawing.Point(248, 114)
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(110, 22)
        Me.txtQty.TabIndex = 19
        '
        'txtFree
        '
        Me.txtFree.Location = New System.Drawing.Point(366, 114)
        Me.txtFree.Name = "txtFree"
        Me.txtFree.Size = New System.Drawing.Size(110, 22)
        Me.txtFree.TabIndex = 20
        '
        'txtTotDiscAmt
        '
        Me.txtTotDiscAmt.EntryNumber.DecimalLength = 2
        Me.txtTotDiscAmt.Location = New System.Drawing.Point(484, 114)
        Me.txtTotDiscAmt.Name = "txtTotDiscAmt"
        Me.txtTotDiscAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtTotDiscAmt.TabIndex = 21
        '
        'dtExpDt
        '
        Me.dtExpDt.Location = New System.Drawing.Point(602, 114)
        Me.dtExpDt.Name = "dtExpDt"
        Me.dtExpDt.Size = New System.Drawing.Size(110, 22)
        Me.dtExpDt.TabIndex = 22
        '
        'txtNccdPercent
        '
        Me.txtNccdPercent.EntryNumber.DecimalLength = 2
        Me.txtNccdPercent.Location = New System.Drawing.Point(12, 148)
        Me.txtNccdPercent.Name = "txtNccdPercent"
        Me.txtNccdPercent.Size = New System.Drawing.Size(110, 22)
        Me.txtNccdPercent.TabIndex = 23
        '
        'txtCessAmt
        '
        Me.txtCessAmt.EntryNumber.DecimalLength = 2
        Me.txtCessAmt.Location = New System.Drawing.Point(130, 148)
        Me.txtCessAmt.Name = "txtCessAmt"
        Me.txtCessAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtCessAmt.TabIndex = 24
        '
        'txtIDiscAmt
        '
        Me.txtIDiscAmt.EntryNumber.DecimalLength = 2
        Me.txtIDiscAmt.Location = New System.Drawing.Point(248, 148)
        Me.txtIDiscAmt.Name = "txtIDiscAmt"
        Me.txtIDiscAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtIDiscAmt.TabIndex = 25
        '
        'txtIDiscPer
        '
        Me.txtIDiscPer.EntryNumber.DecimalLength = 2
        Me.txtIDiscPer.Location = New System.Drawing.Point(366, 148)
        Me.txtIDiscPer.Name = "txtIDiscPer"
        Me.txtIDiscPer.Size = New System.Drawing.Size(110, 22)
        Me.txtIDiscPer.TabIndex = 26
        '
        'txtTdiscAmt
        '
        Me.txtTdiscAmt.EntryNumber.DecimalLength = 2
        Me.txtTdiscAmt.Location = New System.Drawing.Point(484, 148)
        Me.txtTdiscAmt.Name = "txtTdiscAmt"
        Me.txtTdiscAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtTdiscAmt.TabIndex = 27
        '
        'txtTDiscPer
        '
        Me.txtTDiscPer.EntryNumber.DecimalLength = 2
        Me.txtTDiscPer.Location = New System.Drawing.Point(602, 148)
        Me.txtTDiscPer.Name = "txtTDiscPer"
        Me.txtTDiscPer.Size = New System.Drawing.Size(110, 22)
        Me.txtTDiscPer.TabIndex = 28
        '
        'txtSplDiscAmt
        '
        Me.txtSplDiscAmt.EntryNumber.DecimalLength = 2
        Me.txtSplDiscAmt.Location = New System.Drawing.Point(12, 182)
        Me.txtSplDiscAmt.Name = "txtSplDiscAmt"
        Me.txtSplDiscAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtSplDiscAmt.TabIndex = 29
        '
        'txtTaxSuff
        '
        Me.txtTaxSuff.EntryNumber.DecimalLength = 2
        Me.txtTaxSuff.Location = New System.Drawing.Point(130, 182)
        Me.txtTaxSuff.Name = "txtTaxSuff"
        Me.txtTaxSuff.Size = New System.Drawing.Size(110, 22)
        Me.txtTaxSuff.TabIndex = 30
        '
        'btnItem
        '
        Me.btnItem.Location = New System.Drawing.Point(248, 182)
        Me.btnItem.Name = "btnItem"
        Me.btnItem.Size = New System.Drawing.Size(30, 22)
        Me.btnItem.TabIndex = 31
        Me.btnItem.Text = "Item"
        '
        'cboTaxPercent
        '
        Me.cboTaxPercent.Location = New System.Drawing.Point(286, 182)
        Me.cboTaxPercent.Name = "cboTaxPercent"
        Me.cboTaxPercent.Size = New System.Drawing.Size(160, 22)
        Me.cboTaxPercent.TabIndex = 32
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(454, 182)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(150, 30)
        Me.Panel1.TabIndex = 33
        '
        'txtTotTrade
        '
        Me.txtTotTrade.EntryNumber.DecimalLength = 2
        Me.txtTotTrade.Location = New System.Drawing.Point(612, 182)
        Me.txtTotTrade.Name = "txtTotTrade"
        Me.txtTotTrade.Size = New System.Drawing.Size(110, 22)
        Me.txtTotTrade.TabIndex = 34
        '
        'txtTotMRP
        '
        Me.txtTotMRP.EntryNumber.DecimalLength = 2
        Me.txtTotMRP.Location = New System.Drawing.Point(12, 216)
        Me.txtTotMRP.Name = "txtTotMRP"
        Me.txtTotMRP.Size = New System.Drawing.Size(110, 22)
        Me.txtTotMRP.TabIndex = 35
        '
        'txtTotAddition
        '
        Me.txtTotAddition.EntryNumber.DecimalLength = 2
        Me.txtTotAddition.Location = New System.Drawing.Point(130, 216)
        Me.txtTotAddition.Name = "txtTotAddition"
        Me.txtTotAddition.Size = New System.Drawing.Size(110, 22)
        Me.txtTotAddition.TabIndex = 36
        '
        'txtTotTax
        '
        Me.txtTotTax.EntryNumber.DecimalLength = 2
        Me.txtTotTax.Location = New System.Drawing.Point(248, 216)
        Me.txtTotTax.Name = "txtTotTax"
        Me.txtTotTax.Size = New System.Drawing.Size(110, 22)
        Me.txtTotTax.TabIndex = 37
        '
        'txtTotDisc
        '
        Me.txtTotDisc.EntryNumber.DecimalLength = 2
        Me.txtTotDisc.Location = New System.Drawing.Point(366, 216)
        Me.txtTotDisc.Name = "txtTotDisc"
        Me.txtTotDisc.Size = New System.Drawing.Size(110, 22)
        Me.txtTotDisc.TabIndex = 38
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(484, 216)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(110, 20)
        Me.Label34.TabIndex = 39
        Me.Label34.Text = "Label34"
        '
        'lblExpDt
        '
        Me.lblExpDt.Location = New System.Drawing.Point(602, 216)
        Me.lblExpDt.Name = "lblExpDt"
        Me.lblExpDt.Size = New System.Drawing.Size(110, 20)
        Me.lblExpDt.TabIndex = 40
        Me.lblExpDt.Text = "Exp Dt"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(12, 250)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(110, 20)
        Me.Label28.TabIndex = 41
        Me.Label28.Text = "Label28"
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(130, 250)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(110, 20)
        Me.Label32.TabIndex = 42
        Me.Label32.Text = "Label32"
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(248, 250)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(110, 20)
        Me.Label29.TabIndex = 43
        Me.Label29.Text = "Label29"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(366, 250)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 20)
        Me.Label7.TabIndex = 44
        Me.Label7.Text = "Label7"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(484, 250)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(110, 20)
        Me.Label8.TabIndex = 45
        Me.Label8.Text = "Label8"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(602, 250)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 20)
        Me.Label5.TabIndex = 46
        Me.Label5.Text = "Label5"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(12, 284)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(110, 20)
        Me.Label24.TabIndex = 47
        Me.Label24.Text = "Label24"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(130, 284)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(110, 20)
        Me.Label10.TabIndex = 48
        Me.Label10.Text = "Label10"
        '
        'TxtTaxPercent
        '
        Me.TxtTaxPercent.EntryNumber.DecimalLength = 2
        Me.TxtTaxPercent.Location = New System.Drawing.Point(248, 284)
        Me.TxtTaxPercent.Name = "TxtTaxPercent"
        Me.TxtTaxPercent.Size = New System.Drawing.Size(110, 22)
        Me.TxtTaxPercent.TabIndex = 49
        '
        'txtProductName
        '
        Me.txtProductName.Location = New System.Drawing.Point(366, 284)
        Me.txtProductName.Name = "txtProductName"
        Me.txtProductName.Size = New System.Drawing.Size(160, 22)
        Me.txtProductName.TabIndex = 50
        '
        'TxtTaxableAmt
        '
        Me.TxtTaxableAmt.EntryNumber.DecimalLength = 2
        Me.TxtTaxableAmt.Location = New System.Drawing.Point(534, 284)
        Me.TxtTaxableAmt.Name = "TxtTaxableAmt"
        Me.TxtTaxableAmt.Size = New System.Drawing.Size(110, 22)
        Me.TxtTaxableAmt.TabIndex = 51
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(652, 284)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(110, 20)
        Me.Label9.TabIndex = 52
        Me.Label9.Text = "Label9"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(12, 318)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(110, 20)
        Me.Label15.TabIndex = 53
        Me.Label15.Text = "Label15"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(130, 318)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(110, 20)
        Me.Label21.TabIndex = 54
        Me.Label21.Text = "Label21"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(248, 318)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 20)
        Me.Label3.TabIndex = 55
        Me.Label3.Text = "Label3"
        '
        'lblTaxSuff
        '
        Me.lblTaxSuff.Location = New System.Drawing.Point(366, 318)
        Me.lblTaxSuff.Name = "lblTaxSuff"
        Me.lblTaxSuff.Size = New System.Drawing.Size(110, 20)
        Me.lblTaxSuff.TabIndex = 56
        Me.lblTaxSuff.Text = "Tax Suff"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(484, 318)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 20)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "Label2"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(602, 318)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(110, 20)
        Me.Label19.TabIndex = 58
        Me.Label19.Text = "Label19"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(12, 352)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(110, 20)
        Me.Label16.TabIndex = 59
        Me.Label16.Text = "Label16"
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(130, 352)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(110, 20)
        Me.Label37.TabIndex = 60
        Me.Label37.Text = "Label37"
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(248, 352)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(110, 20)
        Me.Label36.TabIndex = 61
        Me.Label36.Text = "Label36"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(366, 352)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(110, 20)
        Me.Label13.TabIndex = 62
        Me.Label13.Text = "Label13"
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(484, 352)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(110, 20)
        Me.Label35.TabIndex = 63
        Me.Label35.Text = "Label35"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(602, 352)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(110, 20)
        Me.Label14.TabIndex = 64
        Me.Label14.Text = "Label14"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(12, 386)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(110, 20)
        Me.Label12.TabIndex = 65
        Me.Label12.Text = "Label12"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(130, 386)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(110, 20)
        Me.Label23.TabIndex = 66
        Me.Label23.Text = "Label23"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(248, 386)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(110, 20)
        Me.Label27.TabIndex = 67
        Me.Label27.Text = "Label27"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(366, 386)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 20)
        Me.Label4.TabIndex = 68
        Me.Label4.Text = "Label4"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(484, 386)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(110, 20)
        Me.Label11.TabIndex = 69
        Me.Label11.Text = "Label11"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(602, 386)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(110, 20)
        Me.Label26.TabIndex = 70
        Me.Label26.Text = "Label26"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 420)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 20)
        Me.Label6.TabIndex = 71
        Me.Label6.Text = "Label6"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(130, 420)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(110, 20)
        Me.Label20.TabIndex = 72
        Me.Label20.Text = "Label20"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(248, 420)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 20)
        Me.Label1.TabIndex = 73
        Me.Label1.Text = "Label1"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(366, 420)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(110, 20)
        Me.Label17.TabIndex = 74
        Me.Label17.Text = "Label17"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(484, 420)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(110, 20)
        Me.Label18.TabIndex = 75
        Me.Label18.Text = "Label18"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(602, 420)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(110, 20)
        Me.Label25.TabIndex = 76
        Me.Label25.Text = "Label25"
        '
        'txtHSN
        '
        Me.txtHSN.Location = New System.Drawing.Point(12, 454)
        Me.txtHSN.Name = "txtHSN"
        Me.txtHSN.Size = New System.Drawing.Size(160, 22)
        Me.txtHSN.TabIndex = 77
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(180, 454)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(110, 20)
        Me.Label30.TabIndex = 78
        Me.Label30.Text = "Label30"
        '
        'txtCessPercent
        '
        Me.txtCessPercent.EntryNumber.DecimalLength = 2
        Me.txtCessPercent.Location = New System.Drawing.Point(298, 454)
        Me.txtCessPercent.Name = "txtCessPercent"
        Me.txtCessPercent.Size = New System.Drawing.Size(110, 22)
        Me.txtCessPercent.TabIndex = 79
        '
        'txtNccdAmt
        '
        Me.txtNccdAmt.EntryNumber.DecimalLength = 2
        Me.txtNccdAmt.Location = New System.Drawing.Point(416, 454)
        Me.txtNccdAmt.Name = "txtNccdAmt"
        Me.txtNccdAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtNccdAmt.TabIndex = 80
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(534, 454)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(110, 20)
        Me.Label31.TabIndex = 81
        Me.Label31.Text = "Label31"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(652, 454)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(110, 20)
        Me.Label22.TabIndex = 82
        Me.Label22.Text = "Label22"
        '
        'txtTotNet
        '
        Me.txtTotNet.EntryNumber.DecimalLength = 2
        Me.txtTotNet.Location = New System.Drawing.Point(12, 488)
        Me.txtTotNet.Name = "txtTotNet"
        Me.txtTotNet.Size = New System.Drawing.Size(110, 22)
        Me.txtTotNet.TabIndex = 83
        '
        'Panel2
        '
        Me.Panel2.Location = New System.Drawing.Point(130, 488)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(150, 30)
        Me.Panel2.TabIndex = 84
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(288, 488)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(110, 20)
        Me.Label33.TabIndex = 85
        Me.Label33.Text = "Label33"
        '
        'txtTotCess
        '
        Me.txtTotCess.EntryNumber.DecimalLength = 2
        Me.txtTotCess.Location = New System.Drawing.Point(406, 488)
        Me.txtTotCess.Name = "txtTotCess"
        Me.txtTotCess.Size = New System.Drawing.Size(110, 22)
        Me.txtTotCess.TabIndex = 86
        '
        'lblUnit
        '
        Me.lblUnit.Location = New System.Drawing.Point(524, 488)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(110, 20)
        Me.lblUnit.TabIndex = 87
        Me.lblUnit.Text = "Unit"
        '
        'chkAddSame
        '
        Me.chkAddSame.Location = New System.Drawing.Point(642, 488)
        Me.chkAddSame.Name = "chkAddSame"
        Me.chkAddSame.Size = New System.Drawing.Size(120, 22)
        Me.chkAddSame.TabIndex = 88
        Me.chkAddSame.Text = "Add Same"
        '
        'lblSunit
        '
        Me.lblSunit.Location = New System.Drawing.Point(12, 522)
        Me.lblSunit.Name = "lblSunit"
        Me.lblSunit.Size = New System.Drawing.Size(110, 20)
        Me.lblSunit.TabIndex = 89
        Me.lblSunit.Text = "Sunit"
        '
        'lblSaleUnit
        '
        Me.lblSaleUnit.Location = New System.Drawing.Point(130, 522)
        Me.lblSaleUnit.Name = "lblSaleUnit"
        Me.lblSaleUnit.Size = New System.Drawing.Size(110, 20)
        Me.lblSaleUnit.TabIndex = 90
        Me.lblSaleUnit.Text = "Sale Unit"
        '
        'txtSaleQty
        '
        Me.txtSaleQty.Location = New System.Drawing.Point(248, 522)
        Me.txtSaleQty.Name = "txtSaleQty"
        Me.txtSaleQty.Size = New System.Drawing.Size(110, 22)
        Me.txtSaleQty.TabIndex = 91
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(366, 522)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(110, 20)
        Me.Label41.TabIndex = 92
        Me.Label41.Text = "Label41"
        '
        'txtAddlCessRt
        '
        Me.txtAddlCessRt.EntryNumber.DecimalLength = 2
        Me.txtAddlCessRt.Location = New System.Drawing.Point(484, 522)
        Me.txtAddlCessRt.Name = "txtAddlCessRt"
        Me.txtAddlCessRt.Size = New System.Drawing.Size(110, 22)
        Me.txtAddlCessRt.TabIndex = 93
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(602, 522)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(110, 20)
        Me.Label38.TabIndex = 94
        Me.Label38.Text = "Label38"
        '
        'txtAddlCessAmt
        '
        Me.txtAddlCessAmt.EntryNumber.DecimalLength = 2
        Me.txtAddlCessAmt.Location = New System.Drawing.Point(12, 556)
        Me.txtAddlCessAmt.Name = "txtAddlCessAmt"
        Me.txtAddlCessAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtAddlCessAmt.TabIndex = 95
        '
        'CboBin
        '
        Me.CboBin.Location = New System.Drawing.Point(130, 556)
        Me.CboBin.Name = "CboBin"
        Me.CboBin.Size = New System.Drawing.Size(160, 22)
        Me.CboBin.TabIndex = 96
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(298, 556)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(110, 20)
        Me.Label39.TabIndex = 97
        Me.Label39.Text = "Label39"
        '
        'DataGridView1
        '
        Me.DataGridView1.Location = New System.Drawing.Point(12, 590)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(780, 180)
        Me.DataGridView1.TabIndex = 98
        '
        'frmMfgOutput
        '
        Me.ClientSize = New System.Drawing.Size(812, 818)
        Me.Controls.Add(Me.txtBatch)
        Me.Controls.Add(Me.txtTotQty)
        Me.Controls.Add(Me.txtBillRate)
        Me.Controls.Add(Me.txtTradeRate)
        Me.Controls.Add(Me.Panel13)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.RecNavigator1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.txtNetAmt)
        Me.Controls.Add(Me.txtNetRate)
        Me.Controls.Add(Me.txtTaxAmt)
        Me.Controls.Add(Me.txtBillAmount)
        Me.Controls.Add(Me.txtPreviousRate)
        Me.Controls.Add(Me.txtGrossAmt)
        Me.Controls.Add(Me.txtMrpAll)
        Me.Controls.Add(Me.txtPrate)
        Me.Controls.Add(Me.txtQty)
        Me.Controls.Add(Me.txtFree)
        Me.Controls.Add(Me.txtTotDiscAmt)
        Me.Controls.Add(Me.dtExpDt)
        Me.Controls.Add(Me.txtNccdPercent)
        Me.Controls.Add(Me.txtCessAmt)
        Me.Controls.Add(Me.txtIDiscAmt)
        Me.Controls.Add(Me.txtIDiscPer)
        Me.Controls.Add(Me.txtTdiscAmt)
        Me.Controls.Add(Me.txtTDiscPer)
        Me.Controls.Add(Me.txtSplDiscAmt)
        Me.Controls.Add(Me.txtTaxSuff)
        Me.Controls.Add(Me.btnItem)
        Me.Controls.Add(Me.cboTaxPercent)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtTotTrade)
        Me.Controls.Add(Me.txtTotMRP)
        Me.Controls.Add(Me.txtTotAddition)
        Me.Controls.Add(Me.txtTotTax)
        Me.Controls.Add(Me.txtTotDisc)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.lblExpDt)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TxtTaxPercent)
        Me.Controls.Add(Me.txtProductName)
        Me.Controls.Add(Me.TxtTaxableAmt)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblTaxSuff)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.txtHSN)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.txtCessPercent)
        Me.Controls.Add(Me.txtNccdAmt)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.txtTotNet)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.txtTotCess)
        Me.Controls.Add(Me.lblUnit)
        Me.Controls.Add(Me.chkAddSame)
        Me.Controls.Add(Me.lblSunit)
        Me.Controls.Add(Me.lblSaleUnit)
        Me.Controls.Add(Me.txtSaleQty)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.txtAddlCessRt)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.txtAddlCessAmt)
        Me.Controls.Add(Me.CboBin)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "frmMfgOutput"
        Me.Text = "frmMfgOutput"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
